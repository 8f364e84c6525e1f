' Stands in for the Windows Script Host object model (COM Interop.IWshRuntimeLibrary, wshom.ocx), only the
' members the program calls: a shortcut is written as a freedesktop .desktop file at the path asked,
' RegWrite goes to Microsoft.Win32.Registry and Run starts the program named.
Imports System.Diagnostics
Imports System.IO
Imports Microsoft.Win32

Namespace IWshRuntimeLibrary
    Public Class WshShellClass
        Public Function CreateShortcut(ByVal PathLink As String) As IWshShortcut
            Return New IWshShortcut(PathLink)
        End Function

        ''' <summary>
        ''' Name is "ROOT\key\value" (ROOT as HKCU, HKLM, HKCR or a full HKEY_ name); a trailing "\" writes the key's default value.
        ''' </summary>
        Public Sub RegWrite(ByVal Name As String, ByVal Value As Object, Optional ByVal Type As String = "REG_SZ")
            Dim Pos As Integer = Name.LastIndexOf("\"c)
            Dim KeyName As String = Name.Substring(0, Pos)
            Dim Root As String = KeyName.Split("\"c)(0).ToUpperInvariant()
            Select Case Root
                Case "HKCU" : Root = "HKEY_CURRENT_USER"
                Case "HKLM" : Root = "HKEY_LOCAL_MACHINE"
                Case "HKCR" : Root = "HKEY_CLASSES_ROOT"
            End Select
            KeyName = Root & KeyName.Substring(KeyName.Split("\"c)(0).Length)
            Dim Kind As RegistryValueKind = RegistryValueKind.String
            Select Case Type
                Case "REG_EXPAND_SZ" : Kind = RegistryValueKind.ExpandString
                Case "REG_DWORD" : Kind = RegistryValueKind.DWord
                Case "REG_BINARY" : Kind = RegistryValueKind.Binary
            End Select
            Registry.SetValue(KeyName, Name.Substring(Pos + 1), Value, Kind)
        End Sub

        Public Function Run(ByVal Command As String) As Integer
            Process.Start(Command)
            Return 0
        End Function
    End Class

    Public Class IWshShortcut
        Private ReadOnly LinkPath As String
        Public Property TargetPath As String = ""
        Public Property WindowStyle As Integer = 1
        Public Property Description As String = ""
        Public Property WorkingDirectory As String = ""
        Public Property IconLocation As String = ""

        Friend Sub New(ByVal PathLink As String)
            LinkPath = PathLink
        End Sub

        ''' <summary>
        ''' A .exe target is started through mono with MONO_IOMAP=all; IconLocation loses its ", index" part.
        ''' </summary>
        Public Sub Save()
            Dim Exec As String = """" & TargetPath & """"
            If TargetPath.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then Exec = "env MONO_IOMAP=all mono " & Exec
            File.WriteAllText(LinkPath, "[Desktop Entry]" & vbLf & "Type=Application" & vbLf &
                              "Name=" & Description & vbLf & "Comment=" & Description & vbLf &
                              "Exec=" & Exec & vbLf & "Path=" & WorkingDirectory & vbLf &
                              "Icon=" & IconLocation.Split(","c)(0).Trim() & vbLf & "Terminal=false" & vbLf)
        End Sub
    End Class
End Namespace
