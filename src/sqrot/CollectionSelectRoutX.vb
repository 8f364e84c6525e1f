Namespace sqrot
Module CollectionSelectRoutX
    ''' <summary>
    ''' Lets the user pick from Items(LowIndex..HighIndex) in frmCollectionSelectItem. SelectedItem
    ''' goes in as the row to preselect (tab-separated rows with multi-select) and comes back as the
    ''' choice; OkFlag is True only when the user confirmed one. OptionMaskOne and OptionMaskTwo are
    ''' the form's OptionMask and OptionMask2, ColumnHeader its column titles ("ID:Name" ...).
    ''' </summary>
    Public Sub CollectionSelectItemFromStringArray(ByVal Caption As String, ByVal Items() As String, ByVal LowIndex As Integer, ByVal HighIndex As Integer, ByVal ColumnHeader As String, ByRef SelectedItem As String, ByRef OkFlag As Boolean, ByVal IconId As MyMsgBox2X.MMB2, ByVal OptionMaskOne As Integer, ByVal OptionMaskTwo As Integer, ByVal HelpStr As String)
        OkFlag = False
        Try
            Dim Coll As New Collection
            For I As Integer = LowIndex To HighIndex
                Coll.Add(Items(I))
            Next I
            Using Frm As New frmCollectionSelectItem
                Frm.Init(Coll)
                Frm.FormCaption = Caption
                Frm.ColumnTitle = ColumnHeader
                Frm.SelectedItem = If(SelectedItem, String.Empty)
                Frm.CaptionIconId = IconId
                Frm.OptionMask = CShort(OptionMaskOne)
                Frm.OptionMask2 = CShort(OptionMaskTwo)
                Frm.ShowInTaskbar = False
                Frm.ShowDialog()
                OkFlag = Frm.SelectedFlag
                If OkFlag Then SelectedItem = Frm.SelectedItem
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
End Module
End Namespace
