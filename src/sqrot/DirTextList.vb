' Creates uniquely named temporary files through the Win32 GetTempFileNameA call, and keeps a
' de-duplicated list of text lines that can be loaded from a file, edited, sorted, shown in a
' combo box and saved back. clsTextList stores its lines in TextList at indices 1 through
' NTextList and leaves slot 0 unused. Add and the delete methods set a dirty flag, and FileRead
' and FileWrite clear it, so FileWrite skips the disk when nothing has changed.
' TextListArrayToFile shows the intended call order: set DataPathname, call FileRead, Add items,
' optionally Sort, then FileWrite.
Option Explicit On

Imports System.IO

Namespace sqrot
Module TempFolderX
 ''' <summary>
 ''' Sets the size of the buffer that receives the generated file name.
 ''' </summary>
 Private Const MAX_PATH As Integer = 260

 Friend NotInheritable Class NativeMethods
  Private Sub New()
  End Sub
  ''' <summary>
  ''' VBByRefStr lets the native call write into the passed string. With wUnique set to 0, the API
  ''' creates the empty file itself so that the name stays unique.
  ''' </summary>
  <System.Runtime.InteropServices.DllImport("kernel32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, EntryPoint:="GetTempFileNameA", SetLastError:=True, ExactSpelling:=True)> _
  Friend Shared Function GetTempFileName(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpszPath As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpPrefixString As String, ByVal wUnique As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpTempFileName As String) As Integer
  End Function
  <System.Runtime.InteropServices.DllImport("kernel32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, EntryPoint:="lstrlenA", SetLastError:=True, ExactSpelling:=True)> _
  Friend Shared Function lstrlen(<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpString As String) As Integer
  End Function
 End Class

 Public Function GetTempFolder() As String

  Return Path.GetTempPath

 End Function

 Public Function GetTempPathname( _
  ByVal FolderPathname As String, _
  ByVal FilenamePrefix As String) As String

  Dim Folder As String
  Dim FilenameBuff As String
  Dim NullChars As Integer
  Dim Filename As String
  Dim Nc As Integer
  Dim Msg As String

  Try

   ' An empty folder falls back to the system temp folder. A folder that does not exist shows a
   ' message and then uses the same fallback.
   If (FolderPathname.Length <= 0) Then
    Folder = GetTempFolder()
   Else
    If (ExistFolder(FolderPathname) = False) Then
     Msg = "Folder not found" & vbCrLf & vbCrLf & FolderPathname
     MyMsgBoxExclamation(Msg)
     Folder = GetTempFolder()
    Else
     Folder = FolderPathname
    End If
   End If

   ' Pre-fills the buffer with MAX_PATH nulls so the native call has room to write the name.
   FilenameBuff = New String(Convert.ToChar(0), MAX_PATH)

   NullChars = NativeMethods.GetTempFileName(Folder, FilenamePrefix, 0, FilenameBuff)

   ' lstrlen counts characters up to the first null, so the Substring call drops the unused null
   ' padding.
   Nc = NativeMethods.lstrlen(FilenameBuff)

   Filename = FilenameBuff.Substring(0, Nc)

   Return Filename

  Catch ex As Exception
   ExceptionMessage(ex, "")
  End Try

  ' Reached only after an exception, for example when FolderPathname is Nothing.
  Return String.Empty

 End Function

End Module

''' <summary>
''' Pairs display text with an integer id, which defaults to -1. ToString returns the text so list
''' controls show it.
''' </summary>
Public Class clsTextAndId

 Private LocalText As String = String.Empty
 Private LocalId As Integer = -1

 Public Sub New(ByVal Text As String, ByVal Id As Integer)

  LocalText = Text
  LocalId = Id

 End Sub
 Public Property Text() As String
  Get
   Return LocalText
  End Get
  Set(ByVal Value As String)
   LocalText = Value
  End Set
 End Property
 Public Property Id() As Integer
  Get
   Return LocalId
  End Get
  Set(ByVal Value As Integer)
   LocalId = Value
  End Set
 End Property
 Public Overrides Function ToString() As String

  Return LocalText

 End Function

End Class
Module TextList

 Public Sub TextListArrayToFile( _
  ByVal TextArray() As String, _
  ByVal TextListPathname As String, _
  ByVal OptionMask As Short)

  Dim TextList As clsTextList

  Dim K As Integer

  Try

   TextList = New clsTextList

   TextList.DataPathname = TextListPathname
   TextList.FileRead()

   For K = 0 To TextArray.Length - 1
    TextList.Add(TextArray(K), False)
   Next

   ' Bit value 1 of OptionMask requests a sort. Lines already in the file are merged with the new
   ' ones, and Add drops duplicates.
   If ((OptionMask And 1) <> 0) Then
    TextList.Sort()
   End If

   TextList.FileWrite()

   TextList = Nothing

  Catch ex As Exception
   ExceptionMessage(ex, "")
  End Try

 End Sub

End Module
Friend Class clsTextList

 ''' <summary>
 ''' Number of used slots, counted from index 1.
 ''' </summary>
 Private LocalNTextList As Integer = 0
 Private LocalDataPathname As String = String.Empty
 Private DirtyFlag As Boolean = False
 ''' <summary>
 ''' Highest allocated index of TextList.
 ''' </summary>
 Private MaxTextList As Integer = 0
 Friend TextList() As String

 Public Sub New()

  DirtyFlag = False
  LocalDataPathname = String.Empty
  LocalNTextList = 0
  MaxTextList = 10
  ChangeSizeOfList()

 End Sub
 ''' <summary>
 ''' ReDim Preserve keeps the existing entries, blanks every slot above the count and clamps the
 ''' count to the new bound.
 ''' </summary>
 Private Sub ChangeSizeOfList()

  Dim K As Integer

  ReDim Preserve TextList(0 To MaxTextList)

  For K = LocalNTextList + 1 To MaxTextList
   TextList(K) = String.Empty
  Next

  If (LocalNTextList > MaxTextList) Then
   LocalNTextList = MaxTextList
  End If

 End Sub
 Public ReadOnly Property NTextList() As Integer
  Get
   Return LocalNTextList
  End Get
 End Property
 Public Property DataPathname() As String
  Get
   Return LocalDataPathname
  End Get
  Set(ByVal Value As String)
   LocalDataPathname = Value
  End Set
 End Property
 ''' <summary>
 ''' Indexes outside 1..MaxTextList return a marker string instead of throwing. For example, with 3
 ''' items and MaxTextList 10, index 5 returns empty and index 11 returns the marker.
 ''' </summary>
 Default Public ReadOnly Property ItemText(ByVal Index As Integer) As String
  Get
   Select Case (Index)
    Case 1 To MaxTextList

    Case Else : Return "=== index value out of range: " & Index & " ==="
   End Select

   Select Case (Index)
    Case Is > LocalNTextList : Return String.Empty
   End Select

   Return TextList(Index)

  End Get
 End Property
 Public Sub Add(ByVal ItemStr As String, ByVal SortMeFlag As Boolean)

  Dim Indx As Integer

  Try

   If (ItemStr.Length > 0) Then
    ' Searches only slots 1..count. A result of 0 or less is treated as not found.
    Indx = ArraySearchX.IndexOfValueInStringArray(ItemStr, TextList, 1, LocalNTextList, 0)
    If (Indx <= 0) Then
     LocalNTextList += 1
     ' Grows as soon as the count reaches the bound. For example, when the count hits 10 with
     ' MaxTextList 10, the bound becomes 20 and the array runs 0..20.
     If (LocalNTextList >= MaxTextList) Then
      MaxTextList = LocalNTextList + 10
      ChangeSizeOfList()
     End If
     TextList(LocalNTextList) = ItemStr
     DirtyFlag = True
    End If
   End If

   If (SortMeFlag = True) Then
    Sort()
   End If

  Catch ex As Exception
   ExceptionMessage(ex, "")
  End Try

 End Sub
 Public Sub FileRead()

  Dim Sr As StreamReader
  Dim Inrec As String

  ' The count is reset before the checks, so an empty path or a missing file leaves the list
  ' empty. Blank lines are skipped, and unlike Add, duplicate lines in the file are kept.
  LocalNTextList = 0

  Try

   If (LocalDataPathname.Length <= 0) Then Exit Sub
   If (Not ExistFile(LocalDataPathname)) Then Exit Sub

   Sr = New StreamReader(LocalDataPathname)

   Using (Sr)

    Do While (Not Sr.EndOfStream)
     Inrec = Sr.ReadLine
     If (Inrec.Length > 0) Then
      LocalNTextList += 1
      If (LocalNTextList >= MaxTextList) Then
       MaxTextList = LocalNTextList + 10
       ChangeSizeOfList()
      End If
      TextList(LocalNTextList) = Inrec
     End If
    Loop

   End Using

   ' After the sort the list matches the file's contents, so it is marked clean.
   Sort()

   DirtyFlag = False

  Catch ex As Exception
   ExceptionMessage(ex, "")
  End Try

 End Sub
 Public Sub FileWrite()

  Dim Tw As TextWriter
  Dim Errflag As Boolean
  Dim K As Integer

  ' An unchanged list is never written, so no file is created if nothing was added.
  If (DirtyFlag = False) Then Exit Sub

  Try

   Tw = TextWriterOpen(LocalDataPathname, Errflag, 0)
   ' If opening fails the dirty flag stays set, so a later call can try again.
   If (Errflag = True) Then Exit Sub

   Try
    For K = 1 To LocalNTextList
     Tw.WriteLine(TextList(K))
    Next
   Finally
    ' The writer is closed even if a write throws. In that case the dirty flag stays set.
    TextWriterClose(Tw)
   End Try

   DirtyFlag = False

  Catch ex As Exception
   ExceptionMessage(ex, "")
  End Try

 End Sub
 Public Sub ComboBoxRefresh( _
  ByVal ComboBox1 As ComboBox, _
  ByVal AddFirstEmptyItemFlag As Boolean)

  Dim K As Integer

  Try

   With (ComboBox1)
    ComboBoxPopulateBegin(ComboBox1)
    If (AddFirstEmptyItemFlag = True) Then
     ' The empty item gets id -1. Real items get their list index K as their id.
     ComboBoxAddItem(ComboBox1, "", -1)
    End If
    For K = 1 To LocalNTextList
     ComboBoxAddItem(ComboBox1, TextList(K), K)
    Next
    ComboBoxPopulateEnd(ComboBox1)
    ' When AddFirstEmptyItemFlag is set, index 0 selects the empty item.
    If (LocalNTextList > 0) Then
     .SelectedIndex = 0
    Else
     .SelectedIndex = -1
    End If
   End With

  Catch ex As Exception
   ExceptionMessage(ex, "")
  End Try

 End Sub
 Public Sub DeleteByIndex(ByVal ItemIndex As Integer)

  Dim K As Integer

  ' Out-of-range indexes are ignored. Later items shift down one slot to close the gap.
  If ((ItemIndex < 1) Or (ItemIndex > LocalNTextList)) Then Exit Sub

  For K = ItemIndex To LocalNTextList - 1
   TextList(K) = TextList(K + 1)
  Next

  TextList(LocalNTextList) = String.Empty
  LocalNTextList -= 1

  DirtyFlag = True

 End Sub
 Public Sub DeleteByText( _
  ByVal ItemText As String, _
  ByVal IgnoreCaseFlag As Boolean)

  Dim K As Integer
  Dim L As Integer
  Dim Comp As CompareMethod

  Try

   If (IgnoreCaseFlag = True) Then
    Comp = CompareMethod.Text
   Else
    Comp = CompareMethod.Binary
   End If

   ' Walking backwards means the shift after a removal never skips an unchecked item, so every
   ' match is removed. CompareMethod.Text ignores case.
   For K = LocalNTextList To 1 Step -1
    If (StrComp(TextList(K), ItemText, Comp) = 0) Then
     For L = K To LocalNTextList - 1
      TextList(L) = TextList(L + 1)
     Next
     TextList(LocalNTextList) = String.Empty
     LocalNTextList -= 1
     DirtyFlag = True
    End If
   Next

  Catch ex As Exception
   ExceptionMessage(ex, "")
  End Try

 End Sub
 ''' <summary>
 ''' Only the count is reset. The old strings stay beyond the count until they are overwritten.
 ''' </summary>
 Public Sub Clear()

  If (LocalNTextList > 0) Then
   DirtyFlag = True
  End If

  LocalNTextList = 0

 End Sub
 Public Sub Sort()

  ' Sorts only slots 1..count, case-insensitively in the current culture, leaving slot 0 and the
  ' spare slots untouched.
  Array.Sort(TextList, 1, LocalNTextList, StringComparer.CurrentCultureIgnoreCase)

 End Sub

End Class
End Namespace
