' Reads, writes, deletes, exports and imports Windows registry values. Reads and single-value
' deletes go through Microsoft.Win32.RegistryKey: RegKeyOpen opens a subkey and RegValueText turns
' a value into text. Writes and subkey deletion call the ANSI advapi32 functions declared in
' NativeMethods, with the hive handle given as an Integer. RegistryExport walks the values of one
' HKEY_CURRENT_USER section by calling ReadRegistryGetAll with rising indexes until it gets
' REGFUNC_NOT_FOUND, then writes them sorted as "name = value" lines after #AppName and #Section
' headers. RegistryImport reads that format back and passes each pair to
' RegistryX.RegistryWriteString, and every public routine catches exceptions and hands them to
' ExceptionRout.ExceptionMessage instead of raising them.
#Region "Imports"
Imports System.IO
Imports Microsoft.Win32
#End Region

Namespace sqrot
Module RegFuncX

    ''' <summary>
    ''' Sentinel text that RegValueText returns for a missing key or value, and that
    ''' ReadRegistryGetAll returns past the last value; RegistryExport stops its loop on it.
    ''' </summary>
    Public Const REGFUNC_NOT_FOUND As String = "Not Found"

    ''' <summary>
    ''' The numbers match the REG_* data types below. WriteRegistry treats only ValDWord as a
    ''' number, and it stores every other member with type REG_SZ.
    ''' </summary>
    Public Enum InTypes
        ValNull = 0         'Reg_None
        ValString = 1       'Reg_SZ
        ValXString = 2      'Reg_Expand_SZ
        ValBinary = 3       'Reg_Binary
        ValDWord = 4        'Reg_DWord
        ValLink = 6         'Reg_Link
        ValMultiString = 7  'Reg_Multi_SZ
        ValResList = 8      'Reg_Resource_List
    End Enum

#Region "API Functions"
    '---------------------------------------------------------------------------
    '---------------------------------------------------------------------------
    'Access Types
    Const READ_CONTROL = &H20000
    Const SYNCHRONIZE = &H100000
    Const STANDARD_RIGHTS_ALL = &H1F0000
    Const STANDARD_RIGHTS_READ = READ_CONTROL
    Const STANDARD_RIGHTS_WRITE = READ_CONTROL
    Const KEY_QUERY_VALUE = &H1
    Const KEY_SET_VALUE = &H2
    Const KEY_CREATE_SUB_KEY = &H4
    Const KEY_ENUMERATE_SUB_KEYS = &H8
    Const KEY_NOTIFY = &H10
    Const KEY_CREATE_LINK = &H20
    'Namespaces
    Const KEY_ALL_ACCESS = ((STANDARD_RIGHTS_ALL Or KEY_QUERY_VALUE Or KEY_SET_VALUE Or KEY_CREATE_SUB_KEY Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY Or KEY_CREATE_LINK) And (Not SYNCHRONIZE))
    ''' <summary>
    ''' Each mask ORs the standard and key-specific rights and then clears SYNCHRONIZE, a bit none
    ''' of them sets, so the And changes nothing. KEY_READ is &amp;H20000 Or &amp;H1 Or &amp;H8 Or
    ''' &amp;H10 = &amp;H20019, and KEY_ALL_ACCESS above is &amp;H1F0000 Or &amp;H3F = &amp;H1F003F.
    ''' </summary>
    Const KEY_READ = ((STANDARD_RIGHTS_READ Or KEY_QUERY_VALUE Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY) And (Not SYNCHRONIZE))
    Const KEY_EXECUTE = KEY_READ
    Const KEY_WRITE = ((STANDARD_RIGHTS_WRITE Or KEY_SET_VALUE Or KEY_CREATE_SUB_KEY) And (Not SYNCHRONIZE))
    'Data types
    Const REG_NONE = (0)                    ' No value type 
    Const REG_SZ = (1)                      ' Unicode nul terminated string 
    Const REG_EXPAND_SZ = (2)               ' Unicode nul terminated string
    ' (with environment variable references) 
    Const REG_BINARY = (3)                  ' Free form binary 
    Const REG_DWORD = (4)                   ' 32-bit number 
    Const REG_LINK = (6)                    ' Symbolic Link (unicode) 
    Const REG_MULTI_SZ = (7)                ' Multiple Unicode strings 
    Const REG_RESOURCE_LIST = (8)           ' Resource list in the resource map 
    'REGISTRY HIVE Constants
    Const HKEY_CLASSES_ROOT = &H80000000
    ''' <summary>
    ''' RegistryExport reads from HKEY_CURRENT_USER. As Integer literals these hive values are
    ''' negative, the same 32-bit pattern that the native calls and the RegistryHive cast in
    ''' RegKeyOpen receive.
    ''' </summary>
    Const HKEY_CURRENT_USER = &H80000001
    Const HKEY_LOCAL_MACHINE = &H80000002
    Const HKEY_USERS = &H80000003
    Const HKEY_PERFORMANCE_DATA = &H80000004
    Const HKEY_CURRENT_CONFIG = &H80000005
    Const HKEY_DYN_DATA = &H80000006

    '---------------------------------------------------------------------------
    'Error Codes (SetupAPI.H):
    Const ERROR_NONE As Short = 0
    Const ERROR_BADDB As Short = 1
    Const ERROR_BADKEY As Short = 2
    Const ERROR_CANTOPEN As Short = 3
    Const ERROR_CANTREAD As Short = 4
    Const ERROR_CANTWRITE As Short = 5
    Const ERROR_OUTOFMEMORY As Short = 6
    Const ERROR_INVALID_PARAMETER As Short = 7
    Const ERROR_ACCESS_DENIED As Short = 8
    Const ERROR_INVALID_PARAMETERS As Short = 87
    Const ERROR_NO_MORE_ITEMS As Short = 259

    ''' <summary>
    ''' Each declaration binds an ANSI ("A") entry point, so strings cross as single-byte text.
    ''' VBByRefStr passes a String by reference so the native side can read or fill it. Key handles
    ''' travel as UIntPtr, hives as Integer, and each function returns a Win32 status code, zero on
    ''' success.
    ''' </summary>
    Friend NotInheritable Class NativeMethods
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegOpenKeyA")> _
        Friend Shared Function RegOpenKey(ByVal hKey As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpSubKey As String, ByRef phkResult As UIntPtr) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegOpenKeyExA")> _
        Friend Shared Function RegOpenKeyEx(ByVal hKey As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As UIntPtr) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegQueryValueExA")> _
        Friend Shared Function RegQueryValueEx(ByVal hKey As UIntPtr, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpData As String, ByRef lpcbData As Integer) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegEnumValueA")> _
        Friend Shared Function RegEnumValue(ByVal hKey As UIntPtr, ByVal dwIndex As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpValueName As String, ByRef lpcbValueName As Integer, ByVal lpReserved As Integer, ByRef lpType As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpData As String, ByRef lpcbData As Integer) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegCloseKey")> _
        Friend Shared Function RegCloseKey(ByVal hKey As UIntPtr) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegCreateKeyA")> _
        Friend Shared Function RegCreateKey(ByVal hKey As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpSubKey As String, ByRef phkResult As UIntPtr) As Integer
        End Function
        ''' <summary>
        ''' RegSetValueExA is declared twice under different names: this form sends lpValue as a
        ''' string buffer.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegSetValueExA")> _
        Friend Shared Function RegSetValueExString(ByVal hKey As UIntPtr, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpValueName As String, ByVal reserved As Integer, ByVal dwType As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpValue As String, ByVal cbData As Integer) As Integer
        End Function
        ''' <summary>
        ''' In this form lpValue is a ByRef Integer, so the native side gets a pointer to its four
        ''' bytes, the layout of a REG_DWORD.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegSetValueExA")> _
        Friend Shared Function RegSetValueExLong(ByVal hKey As UIntPtr, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpValueName As String, ByVal reserved As Integer, ByVal dwType As Integer, ByRef lpValue As Integer, ByVal cbData As Integer) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegFlushKey")> _
        Friend Shared Function RegFlushKey(ByVal hkey As UIntPtr) As UInt32
        End Function

        ''' <summary>
        ''' The private constructor keeps the class from being created, so it only holds the shared
        ''' declarations.
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegEnumKeyA")> _
            Friend Shared Function RegEnumKey(ByVal hKey As UIntPtr, ByVal dwIndex As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpName As String, ByVal cbName As Integer) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegDeleteKeyA")> _
        Friend Shared Function RegDeleteKey(ByVal hKey As UIntPtr, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpSubKey As String) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("advapi32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, EntryPoint:="RegDeleteValueA")> _
            Friend Shared Function RegDeleteValue(ByVal hKey As UIntPtr, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpValueName As String) As Integer
        End Function

    End Class
#End Region

    '----------------------------------------------------------------------------

    ''' <summary>
    ''' Opens Section under the hive whose handle value Group holds (RegistryHive has the same
    ''' numbers as the HKEY_* constants). Nothing when the key is absent.
    ''' </summary>
    Private Function RegKeyOpen(ByVal Group As Integer, ByVal Section As String, Optional ByVal Writable As Boolean = False) As RegistryKey
        ' OpenSubKey returns Nothing when Section does not exist, which RegValueText,
        ' ReadRegistryGetAll and RegistryDeleteValue each check. The caller disposes the returned
        ' key. Writable must be True for RegistryDeleteValue, because a read-only key refuses
        ' DeleteValue.
        Return RegistryKey.OpenBaseKey(CType(Group, RegistryHive), RegistryView.Default).OpenSubKey(Section, Writable)
    End Function

    ''' <summary>
    ''' The text of value Key: REGFUNC_NOT_FOUND when it or its key is absent, a DWORD as a decimal
    ''' of at least three digits (5 gives "005"), binary data as two hex digits a byte (0x0A gives
    ''' "0A"), any other value as its text.
    ''' </summary>
    Private Function RegValueText(ByVal RegKey As RegistryKey, ByVal Key As String) As String
        ' A missing key leaves Value at Nothing, so GetValueKind below is reached only with a
        ' non-null RegKey and an existing value.
        Dim Value As Object = If(RegKey Is Nothing, Nothing, RegKey.GetValue(Key))
        If Value Is Nothing Then Return REGFUNC_NOT_FOUND
        Select Case RegKey.GetValueKind(Key)
            ' GetValue hands a DWORD back as a signed Integer. A stored &HFFFFFFFF comes in as -1,
            ' and after the mask it is 4294967295; a stored 7 formats as "007".
            Case RegistryValueKind.DWord
                ' The Integer is read as unsigned, as the four bytes were before.
                Return Format$(CLng(Value) And &HFFFFFFFFL, "000")
            Case RegistryValueKind.Binary
                ' BitConverter.ToString gives "0A-FF" for bytes 0x0A, 0xFF, so dropping the dashes
                ' yields "0AFF". An empty binary value yields "".
                Return BitConverter.ToString(CType(Value, Byte())).Replace("-", "")
        End Select
        ' Strings and QWORDs come out as their text, and REG_EXPAND_SZ arrives already expanded
        ' because GetValue expands environment references by default. A multi-string value is a
        ' String(), which CStr cannot convert, so it raises InvalidCastException for the caller's
        ' Catch.
        Return CStr(Value)
    End Function

    ''' <summary>
    ''' Returns the value's text, or REGFUNC_NOT_FOUND when the key or value is absent. String.Empty
    ''' comes back only after an exception has been reported, for example when access is refused.
    ''' </summary>
    Public Function ReadRegistryGetValue(ByVal Group As Integer, ByVal Section As String, ByVal Key As String) As String
        Try
            ' Using accepts a Nothing key; it simply calls no Dispose, and RegValueText handles
            ' the Nothing.
            Using RegKey As RegistryKey = RegKeyOpen(Group, Section)
                Return RegValueText(RegKey, Key)
            End Using
        Catch Excp As Exception
            ExceptionRout.ExceptionMessage(Excp, "")
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' RegCreateKey opens Section, creating it if needed, and gives a raw handle that must be
    ''' flushed and closed here. ValDWord text is converted to an Integer and stored as four bytes.
    ''' Every other type is stored as REG_SZ with a length of SValue.Length, so the terminator
    ''' counts only for ValString: "abc" becomes "abc" &amp; Chr(0) with nSize 4.
    ''' </summary>
    Public Sub WriteRegistry(ByVal Group As Integer, ByVal Section As String, ByVal Key As String, ByVal ValType As InTypes, ByVal StrValue As String)
        Dim Ret As Integer
        Dim RegPtr As UIntPtr
        Dim nSize As Integer
        Dim IValue As Integer
        Dim UIValue As UInt32
        Dim SValue As String

        Try
            Ret = NativeMethods.RegCreateKey(Group, Section, RegPtr)

            If (ValType = InTypes.ValDWord) Then
                IValue = NetMisc.ValInt32(StrValue)
                nSize = 4
                ' The type passed is ValType itself, 4, which is REG_DWORD.
                Ret = NativeMethods.RegSetValueExLong(RegPtr, Key, ERROR_NONE, CInt(ValType), IValue, nSize)
            Else
                If (ValType = InTypes.ValString) Then
                    'Append a null terminator so that RegSetValueEx doesn't embed garbage in the string.
                    StrValue = StrValue & Chr(0)
                End If
                SValue = StrValue
                nSize = SValue.Length
                Ret = NativeMethods.RegSetValueExString(RegPtr, Key, ERROR_NONE, REG_SZ, SValue, nSize)
            End If

            ' Flushing has to come before closing, because RegFlushKey needs the still-open handle
            ' to push the key's changes to storage.
            UIValue = NativeMethods.RegFlushKey(RegPtr)
            Ret = NativeMethods.RegCloseKey(RegPtr)        '05.60

        Catch Excp As Exception
            ExceptionRout.ExceptionMessage(Excp, "")
        End Try
    End Sub

    '----------------------------------------------------------------------------

    Public Sub ReadRegistryGetAll(ByVal Group As Integer, ByVal Section As String, ByRef Idx As Integer, ByRef ReturnedKeyName As String, ByRef ReturnedValue As String)
        ' The key is reopened and its names are reread on every call, so a loop over n values
        ' opens the key n times. Idx is never changed here, and ReturnedKeyName keeps its old text
        ' when nothing is found.
        Try
            ' Idx is the zero-based position of the value. Past the last one, when the key is
            ' absent or the read fails, ReturnedValue is REGFUNC_NOT_FOUND, which ends the callers'
            ' loops.
            ReturnedValue = REGFUNC_NOT_FOUND
            Using RegKey As RegistryKey = RegKeyOpen(Group, Section)
                ' A missing key gives an empty name list, so even Idx 0 falls past the end. A
                ' negative Idx passes the test and throws in Names(Idx); the Catch reports it
                ' while ReturnedValue stays REGFUNC_NOT_FOUND.
                Dim Names() As String = If(RegKey Is Nothing, New String() {}, RegKey.GetValueNames())
                If Idx < Names.Length Then
                    ReturnedKeyName = Names(Idx)
                    ReturnedValue = RegValueText(RegKey, Names(Idx))
                End If
            End Using

        Catch Excp As Exception
            ExceptionRout.ExceptionMessage(Excp, "")
        End Try
    End Sub

    '----------------------------------------------------------------------------

    Public Sub RegistryDeleteSubKey(ByVal Group As Integer, ByVal Section As String)
        ' Opens the hive root itself, then deletes Section by its path relative to that root.
        ' RegDeleteKey removes only a key without subkeys, so a key that has children stays in
        ' place.
        Dim Ret As Integer
        Dim RegPtr As UIntPtr

        Try
            ' Chr(0) reaches the native side as a subkey name that ends at its first byte, so the
            ' call opens the hive Group names with full access.
            Ret = NativeMethods.RegOpenKeyEx(Group, Chr(0), 0, KEY_ALL_ACCESS, RegPtr)
            Ret = NativeMethods.RegDeleteKey(RegPtr, Section)
            Ret = NativeMethods.RegCloseKey(RegPtr)
        Catch Excp As Exception
            ExceptionRout.ExceptionMessage(Excp, "")
        End Try
    End Sub

    '----------------------------------------------------------------------------

    Public Sub RegistryDeleteValue(ByVal Group As Integer, ByVal Section As String, ByVal Key As String)
        ' Deletes one value through the managed API. Passing False to DeleteValue means a missing
        ' value raises nothing, and a missing key is skipped by the IsNot Nothing test.
        Try
            Using RegKey As RegistryKey = RegKeyOpen(Group, Section, True)
                If RegKey IsNot Nothing Then RegKey.DeleteValue(Key, False)
            End Using
        Catch Excp As Exception
            ExceptionRout.ExceptionMessage(Excp, "")
        End Try
    End Sub

    '----------------------------------------------------------------------------

    Public Sub RegistryExport(ByVal AppName As String, ByVal Section As String, ByVal OutputPathname As String, ByRef NVal As Integer)
        ' Nothing is written unless TextWriterOpen leaves NFlag False. The header lines start with
        ' "#" and use "= ", which is the form RegistryImport searches for. The values come from
        ' the path under HKEY_CURRENT_USER where VB's SaveSetting keeps AppName and Section. On
        ' return NVal holds the number of lines written.
        Dim p As Integer
        Dim Key As String
        Dim RetVal As String
        Dim MaxN As Integer
        Dim S As String
        Dim Wrk() As String
        Dim sW As TextWriter
        Dim NFlag As Boolean
        Dim i As Integer

        Try
            NVal = 0
            sW = TextWriterRout.TextWriterOpen(OutputPathname, NFlag, 0)
            If Not (NFlag) Then
                sW.WriteLine("#Registry Export -- " & VdcMisc.GetTimeStampStr("dd-MMM-yy", 0))
                sW.WriteLine("#AppName = " & AppName)
                sW.WriteLine("#Section = " & Section)
                sW.WriteLine()

                ' Wrk is used from index 1; slot 0 stays empty. ReDim Wrk(50) gives slots 0 to 50,
                ' and storing the 51st value grows the array to 100.
                MaxN = 50
                ReDim Wrk(MaxN)

                S = "Software\VB and VBA Program Settings\" & AppName & "\" & Section

                Key = String.Empty
                RetVal = String.Empty

                ' NVal serves both as the zero-based index asked for and as the one-based slot
                ' filled. For values a and b: index 0 returns a, NVal becomes 1 and Wrk(1) is set;
                ' index 1 returns b into Wrk(2); index 2 returns REGFUNC_NOT_FOUND, so NVal ends
                ' at 2.
                Call ReadRegistryGetAll(HKEY_CURRENT_USER, S, NVal, Key, RetVal)
                While Not (RetVal = REGFUNC_NOT_FOUND)
                    NVal = NVal + 1

                    If (NVal > MaxN) Then
                        MaxN = MaxN + 50
                        ReDim Preserve Wrk(MaxN)
                    End If
                    Wrk(NVal) = Key & " = " & RetVal

                    Call ReadRegistryGetAll(HKEY_CURRENT_USER, S, NVal, Key, RetVal)
                End While

                ' The index and length arguments limit the sort to Wrk(1) through Wrk(NVal),
                ' leaving out slot 0 and the spare Nothing slots. Since each line starts with its
                ' name, lines are ordered by name regardless of case.
                System.Array.Sort(Wrk, 1, NVal, System.StringComparer.CurrentCultureIgnoreCase)
                For p = 1 To NVal
                    sW.WriteLine(Wrk(p))
                Next p
                TextWriterRout.TextWriterClose(sW)
            End If

        Catch Excp As Exception
            ExceptionRout.ExceptionMessage(Excp, "")
        End Try
    End Sub

    '----------------------------------------------------------------------------

    Public Sub RegistryImport(ByVal InputPathname As String, ByRef NVal As Integer, ByVal BefStr As String, ByVal AftStr As String)
        ' Reads a file in RegistryExport's format. It first scans for the #AppName and #Section
        ' headers, then refuses the file unless both match RegistryX. Only after that does it
        ' write each "name = value" line as a string. A missing file returns with NVal 0 and no
        ' message.
        Dim ok As Boolean
        Dim PntAppName As Integer
        Dim AppName As String
        Dim FlgStr As Boolean
        Dim PntEq As Integer
        Dim Key As String
        Dim StrValue As String
        Dim s As String = String.Empty
        Dim Msg As String
        Dim PntSection As Integer
        Dim Section As String

        NVal = 0
        Try
            If Not (VdcMisc.ExistFile(InputPathname)) Then
                Exit Sub
            End If
            ' Substitution runs only when BefStr is non-empty and differs from AftStr.
            FlgStr = ((BefStr.Length > 0)) And (BefStr <> AftStr)

            Using BasF As StreamReader = New System.IO.StreamReader(InputPathname)
                AppName = String.Empty
                Section = String.Empty
                While ((AppName.Length = 0) Or (Section.Length = 0)) And Not (BasF.EndOfStream)
                    s = BasF.ReadLine()
                    If InStr(s, "#AppName") = 1 Then
                        PntAppName = InStr(s, "= ")
                        If PntAppName > 0 Then
                            ' InStr is one-based while Substring is zero-based, so taking from the
                            ' position of "=" starts at the space after it. In "#AppName = Demo",
                            ' "= " is found at 10, Substring(10) is " Demo", and Trim leaves
                            ' "Demo".
                            AppName = s.Substring(PntAppName).Trim
                        End If
                    ElseIf InStr(s, "#Section") = 1 Then
                        PntSection = InStr(s, "= ")
                        If PntSection > 0 Then
                            Section = s.Substring(PntSection).Trim
                        End If
                    End If
                End While
                If (AppName.Length = 0) Or (Section.Length = 0) Then
                    Msg = "RegistryImport - " & _
                            "Unable to location AppName and/or Section"
                    Call MsgBox(Msg)
                ElseIf (AppName <> RegistryX.RegistryAppName()) Or (Section <> RegistryX.RegistrySection()) Then
                    Msg = "RegistryImport - " & _
                            "Incorrect AppName and/or Section" & vbCrLf & vbCrLf & _
                            "appName = " & AppName & vbCrLf & "RegistryAppName = " & _
                             RegistryX.RegistryAppName() & vbCrLf & vbCrLf & _
                             "Section = " & Section & vbCrLf & "RegistrySection = " & _
                             RegistryX.RegistrySection()
                    Call MsgBox(Msg)
                Else
                    While Not (BasF.EndOfStream)
                        s = BasF.ReadLine().Trim()
                        If s.Length > 0 Then
                            If (s.Substring(0, 1) <> "#") Then
                                ' The split is made at the first " = ", so a value may itself
                                ' contain " = ". In "k = v", PntEq is 2, Key is Substring(0, 1) =
                                ' "k", and StrValue is Substring(3).Trim = "v". PntEq > 1 requires
                                ' some text before the separator.
                                PntEq = InStr(s, " = ")
                                If (PntEq > 1) Then
                                    Key = s.Substring(0, PntEq - 1).Trim()
                                    StrValue = s.Substring(PntEq + 1).Trim()
                                    If (Key.Length > 0) Then
                                        If (FlgStr) Then
                                            Call ReplaceSubstringX.ReplaceSubstring(StrValue, BefStr, AftStr, 2)
                                        End If
                                        ' Every value goes back as text, including DWORD and
                                        ' binary values that were exported as digits. NVal counts
                                        ' the pairs handed to RegistryWriteString.
                                        Call RegistryX.RegistryWriteString(Key, StrValue)
                                        NVal = NVal + 1
                                    End If
                                End If
                            End If
                        End If
                    End While
                End If
            End Using

        Catch Excp As Exception
            ExceptionRout.ExceptionMessage(Excp, "")
        End Try
    End Sub

    '-----------------------------------------------------------------------------

End Module
End Namespace
