Namespace sqrot
''' <summary>
''' File-history menus: a run of menu items that stands where a designer place holder stands, one
''' item for each slot 1 to UBound of the caller's array (slot 0 is never used, as in clsHistory).
''' </summary>
Module History2X

    ''' <summary>
    ''' Creates the items of Items (slots 1 to UBound) in Parent's menu at the place of PlaceHolder,
    ''' hides PlaceHolder, and joins every item to ClickHandler. Parent is a ToolStripMenuItem or a
    ''' ContextMenuStrip. The items stay hidden until the caller fills them.
    ''' </summary>
    Public Sub HistoryMenuCreate(ByVal Parent As Object, ByVal PlaceHolder As ToolStripMenuItem, ByVal Items() As ToolStripMenuItem, ByVal ClickHandler As EventHandler)
        Try
            Dim MenuItems As ToolStripItemCollection
            If TypeOf Parent Is ToolStripDropDownItem Then
                MenuItems = CType(Parent, ToolStripDropDownItem).DropDownItems
            Else
                MenuItems = CType(Parent, ToolStrip).Items
            End If
            Dim Position As Integer = MenuItems.IndexOf(PlaceHolder)
            PlaceHolder.Visible = False
            For I As Integer = 1 To Items.Length - 1
                Items(I) = New ToolStripMenuItem With {.Name = PlaceHolder.Name & I, .Tag = I, .Visible = False}
                AddHandler Items(I).Click, ClickHandler
                MenuItems.Insert(Position + I, Items(I))
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The history slot (1, 2, ...) of a menu item made by HistoryMenuCreate; 0 for any other sender.
    ''' </summary>
    Public Function HistoryMenuIndex(ByVal Sender As Object) As Integer
        Dim Item As ToolStripItem = TryCast(Sender, ToolStripItem)
        If Item Is Nothing OrElse Not TypeOf Item.Tag Is Integer Then Return 0
        Return CInt(Item.Tag)
    End Function

    ''' <summary>
    ''' Shows History's entries on Items, the rest hidden; Separator shows when any entry does.
    ''' </summary>
    Public Sub HistoryMenuUpdate(ByVal History As clsHistory, ByVal Items() As ToolStripMenuItem, ByVal Separator As ToolStripSeparator)
        History.UpdateMenu(Items, Separator, 0)
    End Sub

End Module
End Namespace
