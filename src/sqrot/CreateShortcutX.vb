' Saves the image in a PictureBox as an .ico file beside the executable, then creates Windows
' shortcuts to the running assembly on the desktop, Start Menu or Startup folder. The icon path is
' kept in a module-level field. CreateShortcutWithIcon writes the icon, stores its path through
' CreateShortcutSetIconFilePathname, and then calls CreateShortcut, which asks CreateShortCut2 to
' build each .lnk through the Windows Script Host shell object. The path must be stored before
' CreateShortcut runs, because CreateShortCut2 reads it when setting the icon; if the path is left
' empty, the first icon in the executable is used.
Option Strict Off
Option Explicit On

Imports IWshRuntimeLibrary
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.IO
Namespace sqrot
Module CreateShortcutX
    '
    Private LocalIconFilePathname As String = ""
    '
    Private Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean
    '
    Sub CreateShortcutWithIcon(ByVal PictureBox1 As PictureBox, ByVal OptionMask As Int16)
        '
        Dim IconPathName As String
        Dim Bitin As Bitmap
        Dim Ico As Icon
        Dim IcStream As Stream
        '
        Try
            IconPathName = FolderAndFilename(AppExeFolder(), My.Application.Info.Title & ".ico")
            ' An older icon file with the same name is removed before File.Create writes the new
            ' one.
            Call FileDelete(IconPathName, 0)
            '
            ' Create the Icon
            '
            Bitin = New Bitmap(PictureBox1.Image)
            Dim hIco As IntPtr = Bitin.GetHicon()
            Ico = Icon.FromHandle(hIco)
            IcStream = File.Create(IconPathName)
            Ico.Save(IcStream)
            IcStream.Close()
            IcStream = Nothing
            Ico.Dispose()
            ' The handle is released only after the Icon wrapper is disposed. The user32 call is
            ' skipped on Unix, where that library is absent.
            If Environment.OSVersion.Platform <> PlatformID.Unix Then Call DestroyIcon(hIco)
            Bitin.Dispose()
            Bitin = Nothing
            '
            ' create the shortcut
            '
            Call CreateShortcutSetIconFilePathname(IconPathName)
            Call CreateShortcut(My.Application.Info.Title, OptionMask)
            '
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        '
    End Sub
    '
    Sub CreateShortcutSetIconFilePathname(ByVal IconFilePathname As String)
        LocalIconFilePathname = IconFilePathname
    End Sub
    '
    Sub CreateShortcut(ByVal ProseName As String, ByVal OptionMask As Int16)
        '
        Dim SuccessFlag As Boolean
        Dim WhereStr As String
        '
        Try
            '
            If OptionMask And 1 Then
                WhereStr = "Desktop"
                SuccessFlag = CreateShortCut2(ProseName, Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
                If (OptionMask And 64) = 0 Then Call MeMessage(SuccessFlag, WhereStr, ProseName)
            End If
            '
            If OptionMask And 2 Then
                WhereStr = "Start Menu"
                SuccessFlag = CreateShortCut2(ProseName, Environment.GetFolderPath(Environment.SpecialFolder.StartMenu))
                If (OptionMask And 64) = 0 Then Call MeMessage(SuccessFlag, WhereStr, ProseName)
            End If
            '
            If OptionMask And 4 Then
                WhereStr = "Startup"
                SuccessFlag = CreateShortCut2(ProseName, Environment.GetFolderPath(Environment.SpecialFolder.Startup))
                If (OptionMask And 64) = 0 Then Call MeMessage(SuccessFlag, WhereStr, ProseName)
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
        '
    End Sub
    '
    Private Sub MeMessage(ByVal SuccessFlag As Boolean, ByVal WhereStr As String, ByVal ProseName As String)
        ' Shows a success box naming the location and shortcut, or an error box naming only the
        ' location.
        Try
            Dim TextStr As String
            '
            If SuccessFlag Then
                TextStr = "Shortcut created." & vbCrLf & vbCrLf & "Location = " & WhereStr & vbCrLf & vbCrLf & "Name = " & ProseName
                Call MyMsgBox2NoReturn(TextStr, vbInformation + vbOKOnly, "Success", MMB2.NONE, 0, 0, 0, "", "", "")
            Else
                TextStr = "Unable to create shortcut on " & WhereStr & "."
                Call MyMsgBox2NoReturn(TextStr, vbExclamation + vbOKOnly, "Error", MMB2.NONE, 0, 0, 0, "", "", "")
            End If
        Catch ex As Exception
            Call ExceptionMessage(ex, "")
        End Try
    End Sub
    '
    ' Generic shortcut routine
    ' INPUT
    '   ProseName = name of the shortcut. The .lnk extension will automatically be added
    '   DestFolder = the folder where the link will be installed
    ' OUTPUT
    '   CreateShortCut2 = true if OK
    '
    Public Function CreateShortCut2(ByVal ProseName As String, ByVal DestFolder As String) As Boolean
        '
        Dim Shortcut As IWshRuntimeLibrary.IWshShortcut
        Dim WshShell As IWshRuntimeLibrary.WshShellClass
        '
        Try
            '
            WshShell = New WshShellClass()
            ' The .lnk file is named after ProseName inside DestFolder, and nothing is written to
            ' disk until Save is called below.
            Shortcut = WshShell.CreateShortcut(DestFolder & "\" & ProseName & ".lnk")
            With Shortcut
                '
                ' overwrite DestinationPath
                '
                .TargetPath = Reflection.Assembly.GetExecutingAssembly().Location
                '
                ' show window in normal size
                '
                .WindowStyle = 1
                '
                ' description of the link
                '
                .Description = ProseName
                '
                ' working folder
                '
                .WorkingDirectory = DestFolder
                '
                ' set icon location
                '
                If LocalIconFilePathname.Length > 0 Then
                    .IconLocation = LocalIconFilePathname
                Else
                    ' The suffix ", 0" selects the first icon embedded in the executable.
                    .IconLocation = Reflection.Assembly.GetExecutingAssembly().Location & ", 0"
                End If
                '
                ' save link
                '
                .Save()
                '
            End With
            '
            CreateShortCut2 = True
            '
        Catch ex As Exception
            ' Any failure, such as a missing folder or an unavailable COM object, yields False
            ' with no message; CreateShortcut decides whether to tell the user.
            CreateShortCut2 = False
        End Try
        '
    End Function
    '
End Module
End Namespace
