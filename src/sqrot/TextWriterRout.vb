Imports System.IO

Namespace sqrot
'''<Summary>
''' Provides a thin layer of error checking over the
''' System.IO.TextWriter class
'''</Summary>
Module TextWriterRout

Public Function TextWriterOpen( _
    ByVal FilePathname As String, _
    ByRef OpenErrorFlag As Boolean, _
    Optional ByVal OptionMask As Short = 0 _
    ) As TextWriter
'====================================================================
'Creates a new TextWriter class object which writes to a file
'
' FilePathname ==> Full pathname of file to be opened.
'  OpenErrorFlag <== If successful, false; otherwise, true
'    OptionMask ==> 0x01 bit = 0 (the default) to overwrite the file if it already exists
'                               1 to append to the file if it already exists
'
' RETURNS a reference to the new TextWriter class instance if successful,
'          otherwise, nothing
'====================================================================
  Dim Writer As StreamWriter
  Dim Str As String
  
  ' The flag starts true so that every exception path leaves it set; it is cleared only after the
  ' file opens.
  OpenErrorFlag = True
  Try
    ' Only bit 0x01 of OptionMask is used, as the append argument. A mask of 3 appends; a mask of
    ' 2 overwrites.
    Writer = New StreamWriter(FilePathname, _
      CBool(OptionMask And &H1S))
    OpenErrorFlag = False
    Return Writer
  Catch pE1 As System.IO.DirectoryNotFoundException
    ' A missing folder is shown to the user here, and Nothing is returned with the flag still
    ' true.
    Str = "Could not find a part of the path." & vbNewLine & vbNewLine & FilePathname
    MsgBox(Str, MsgBoxStyle.Exclamation, "Unable to create file")
    '===== This is OK
    Return Nothing
  Catch pE1 As Exception
    ExceptionRout.ExceptionMessage(pE1, "File = " & FilePathname)
    '=== This is a fall-through return. Should never happen
    Return Nothing
  End Try
End Function

Public Sub TextWriterClose(ByRef Writer As TextWriter)
'=========================================================================
' Properly flushes, closes, and disposes memory of the COpen'TextWriter object
'=========================================================================
  Try
    Writer.Flush()
    Writer.Close()
    ' Writer is ByRef, so the caller's reference is cleared as well.
    Writer = Nothing
  Catch pE As Exception
    ExceptionRout.ExceptionMessage(pE, "")
    ' A failed flush leaves the file open; Close still releases it.
    Try
      Writer.Close()
    Catch
    End Try
  End Try
End Sub

Public Sub FileAppendLine( _
  ByVal FilePathname As String, _
  ByVal StrToAppend As String, _
  ByRef OpenErrorFlag As Boolean _
  )
'====================================================================
' Appends a line to a file
'
' FilePathname ==> Full pathname of file to be appended to.
'  StrToAppend ==> String to be appended to the file
' OpenErrorFlag <== If successful, false; otherwise, true
'====================================================================

  Dim Writer As TextWriter = Nothing
  Try

    ' A mask of 1 appends, so each call adds one line to an existing file. The file is opened and
    ' closed on every call.
    Writer = TextWriterOpen(FilePathname, OpenErrorFlag, 1)
    ' The user has already been told of the failure, and nothing is written.
    If OpenErrorFlag = True Then Exit Sub
    Writer.WriteLine(StrToAppend)
    TextWriterClose(Writer)

  Catch pE As Exception
    ExceptionRout.ExceptionMessage(pE, "")
    If Writer IsNot Nothing Then
      Try
        Writer.Close()
      Catch
      End Try
    End If
  End Try
End Sub

End Module
End Namespace
