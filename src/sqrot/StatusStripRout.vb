Namespace sqrot
Module StatusStripRout
    ''' <summary>
    ''' The status-strip item whose Name is ItemName. A missing one is added as a label at the end,
    ''' so callers can address items by name without creating them first.
    ''' </summary>
    Private Function MeItem(ByVal Strip As StatusStrip, ByVal ItemName As String) As ToolStripItem
        Dim Found() As ToolStripItem = Strip.Items.Find(ItemName, False)
        If Found.Length > 0 Then Return Found(0)
        Dim Item As New ToolStripStatusLabel
        Item.Name = ItemName
        Strip.Items.Add(Item)
        Return Item
    End Function

    ''' <summary>
    ''' Adds a label named ItemName. Width 0 lets it size to its text; otherwise it is Width pixels
    ''' wide.
    ''' </summary>
    Public Sub StatusStripItemCreate(ByVal Strip As StatusStrip, ByVal ItemName As String, ByVal Width As Integer)
        Try
            Dim Item As ToolStripItem = MeItem(Strip, ItemName)
            If Width > 0 Then
                Item.AutoSize = False
                Item.Width = Width
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub StatusStripItemText(ByVal Strip As StatusStrip, ByVal ItemName As String, ByVal Text As String)
        Try
            MeItem(Strip, ItemName).Text = Text
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub StatusStripItemVisible(ByVal Strip As StatusStrip, ByVal ItemName As String, ByVal Visible As Boolean)
        Try
            MeItem(Strip, ItemName).Visible = Visible
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub StatusStripItemColor(ByVal Strip As StatusStrip, ByVal ItemName As String, ByVal ForeColor As Color, ByVal BackColor As Color)
        Try
            With MeItem(Strip, ItemName)
                .ForeColor = ForeColor
                .BackColor = BackColor
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows image Index of Images in front of the item's text.
    ''' </summary>
    Public Sub StatusStripItemAddIcon(ByVal Strip As StatusStrip, ByVal ItemName As String, ByVal Images As ImageList, ByVal Index As Integer)
        Try
            With MeItem(Strip, ItemName)
                .Image = Images.Images(Index)
                .ImageAlign = ContentAlignment.MiddleLeft
                .TextImageRelation = TextImageRelation.ImageBeforeText
            End With
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
