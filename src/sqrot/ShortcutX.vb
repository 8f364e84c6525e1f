Imports System.IO
Namespace sqrot
''' <summary>
''' The main menu's "Create program shortcut..." entry: asks where, then makes the shortcuts through
''' CreateShortcutX with the icon of the picture box passed.
''' </summary>
Module Shortcut
    '
    ''' <summary>
    ''' Offers only the places whose folder exists here (Mono knows no Start Menu or Startup folder);
    ''' Desktop is ticked at first.
    ''' </summary>
    Sub ShortcutPromptAndCreateWithIcon(ByVal OwnerForm As Form, ByVal PictureBox1 As PictureBox)
        Try
            Dim WhereStr() As String = {"Desktop", "Start Menu", "Startup"}
            Dim WhereFolder() As Environment.SpecialFolder = {Environment.SpecialFolder.DesktopDirectory, Environment.SpecialFolder.StartMenu, Environment.SpecialFolder.Startup}
            Dim CheckText(3) As String
            Dim CheckValue(3) As Boolean
            Dim CheckMask(3) As Int16
            Dim NBox As Integer = 0
            For I As Integer = 0 To 2
                If Directory.Exists(Environment.GetFolderPath(WhereFolder(I))) Then
                    NBox += 1
                    CheckText(NBox) = WhereStr(I)
                    ' Bits 1, 2 and 4 of CreateShortcut's OptionMask
                    CheckMask(NBox) = CShort(1 << I)
                End If
            Next
            If NBox = 0 Then
                Call MyMsgBox2NoReturn("No folder found for a shortcut (Desktop, Start Menu, Startup).", vbExclamation + vbOKOnly, "Error", MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Sub
            End If
            CheckValue(1) = True
            '
            Dim frm As New frmMultipleCheckbox
            frm.NBox = NBox
            frm.FormCaption = "Create program shortcut"
            frm.CheckText = CheckText
            frm.CheckValue = CheckValue
            frm.ShowDialog(OwnerForm)
            If frm.ReturnValue <> MsgBoxResult.Ok Then Exit Sub
            '
            Dim OptionMask As Int16 = 0
            For I As Integer = 1 To NBox
                If CheckValue(I) Then OptionMask = OptionMask Or CheckMask(I)
            Next
            If OptionMask <> 0 Then Call CreateShortcutWithIcon(PictureBox1, OptionMask)
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub
    '
End Module
End Namespace
