Namespace sqrot
''' <summary>
''' Pictures and icons for buttons, menu items, forms and picture boxes. The routines without an
''' ImageList argument read SQROTX.MasterImageList, so their index is an SQROTX.MIL value. An index
''' outside the list leaves the control as it was.
''' </summary>
Module SetPictureRout

    ''' <summary>
    ''' frmMain passes its imageMasterImageList here before any icon index is used.
    ''' </summary>
    Public Sub MasterImageListInitialize(ByVal PassedImageList As ImageList)
        MasterImageList = PassedImageList
    End Sub

    Private Function ImageFromList(ByVal Images As ImageList, ByVal Index As Integer) As Image
        If Images Is Nothing Then Return Nothing
        If Index < 0 OrElse Index >= Images.Images.Count Then Return Nothing
        Return Images.Images(Index)
    End Function

    ''' <summary>
    ''' No OptionMask bit is acted on here.
    ''' </summary>
    Public Sub ButtonSetPicture(ByVal Btn As Button, ByVal IconIndex As Integer, ByVal OptionMask As Integer)
        ButtonSetPictureFromImageList(Btn, MasterImageList, IconIndex, OptionMask, 0)
    End Sub

    ''' <summary>
    ''' A button the designer left with the image over its text gets the image left of the text;
    ''' any other designer layout is kept. No OptionMask bit is acted on here.
    ''' </summary>
    Public Sub ButtonSetPictureFromImageList(ByVal Btn As Button, ByVal Images As ImageList, ByVal Index As Integer, ByVal OptionMaskOne As Integer, ByVal OptionMaskTwo As Integer)
        Try
            Dim Img As Image = ImageFromList(Images, Index)
            If Img Is Nothing Then Exit Sub
            Btn.Image = Img
            If Btn.TextImageRelation = TextImageRelation.Overlay AndAlso Btn.Text.Length > 0 Then
                Btn.ImageAlign = ContentAlignment.MiddleLeft
                Btn.TextImageRelation = TextImageRelation.ImageBeforeText
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub MenuSetIcon(ByVal Item As ToolStripItem, ByVal IconIndex As Integer)
        MenuSetIconFromImageList(Item, MasterImageList, IconIndex, 0)
    End Sub

    Public Sub MenuSetIconFromImageList(ByVal Item As ToolStripItem, ByVal Images As ImageList, ByVal Index As Integer, ByVal OptionMask As Integer)
        Try
            Dim Img As Image = ImageFromList(Images, Index)
            If Img IsNot Nothing Then Item.Image = Img
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub FormSetIcon(ByVal Frm As Form, ByVal IconIndex As Integer)
        FormSetIconFromImageList(Frm, MasterImageList, IconIndex, 0)
    End Sub

    ''' <summary>
    ''' The icon is made from a copy of the image, so the list keeps its own. No OptionMask bit is
    ''' acted on here.
    ''' </summary>
    Public Sub FormSetIconFromImageList(ByVal Frm As Form, ByVal Images As ImageList, ByVal Index As Integer, ByVal OptionMask As Integer)
        Try
            Dim Img As Image = ImageFromList(Images, Index)
            If Img Is Nothing Then Exit Sub
            Using Bmp As New Bitmap(Img)
                Frm.Icon = Icon.FromHandle(Bmp.GetHicon())
            End Using
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Public Sub PictureBoxSetPicture(ByVal Pb As PictureBox, ByVal IconIndex As Integer)
        Try
            Dim Img As Image = ImageFromList(MasterImageList, IconIndex)
            If Img IsNot Nothing Then Pb.Image = Img
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Module
End Namespace
