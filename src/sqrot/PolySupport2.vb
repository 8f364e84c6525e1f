' Reads screen and monitor sizes from Windows Forms SystemInformation, converts between Booleans,
' small integers and display strings, builds Access tables through DAO and changes whether a form
' shows in the taskbar. clsTableCreator needs its calls in order: TableOpen first, then
' AddPrimaryKey and AddField, then TableClose. TableClose either appends the DAO TableDef or runs
' the queued SQL, and then validates the key. Most routines pass errors to ExceptionMessage and
' return sentinel values. TableClose is the exception: it rethrows with extra context.
Imports DAO

Namespace sqrot
Module SystemMetricsX
''' <summary>
''' Members take implicit values from 0 in declaration order, so the numbers in the trailing
''' comments hold only while this order is kept.
''' </summary>
Public Enum SM As Integer 'System Metric
    XVSCROLL                 '   0 Vertical scroll arrow width
    YHSCROLL                 '   1 Horizontal scroll arrow height
    YCAPTION                 '   2 Caption bar height
    WINDOW_BORDER_HEIGHT     '   3 Height of window border
    YFIXEDFRAME              '   4 Height of dialog window frame
    XHTHUMB                  '   5 Width of horizontal scroll thumb
    XFULLSCREEN              '   6 Full screen width
    YFULLSCREEN              '   7 Full screen height
    XSIZEFRAME               '   8 Width of window frame
    YSIZEFRAME               '   9 Height of window frame
    XEDGE                    '  10 Width of frame for 3-D borders
    YSMCAPTION               '  11 Height of small caption
    XMAXIMIZED               '  12 Maximized window width
    YMAXIMIZED               '  13 Maximized window height
    VIRTUAL_LEFT             '  14 Left pixel of virtual screen
    VIRTUAL_TOP              '  15 Top pixel of virtual screen
    VIRTUAL_WIDTH            '  16 Virtual screen width in pixels
    VIRTUAL_HEIGHT           '  17 Virtual screen height in pixels
    MONITORS                 '  18 Number of monitors displays
End Enum

''' <summary>
''' Maps each SM member to one SystemInformation property. No Win32 call is made.
''' </summary>
Public Function SystemMetric(MetricCode As SM) As Integer

    Select Case MetricCode
    Case SM.XVSCROLL
        Return SystemInformation.VerticalScrollBarWidth

    Case SM.YHSCROLL
        Return SystemInformation.HorizontalScrollBarHeight

    Case SM.YCAPTION
        Return SystemInformation.CaptionHeight

    Case SM.WINDOW_BORDER_HEIGHT
        Return SystemInformation.BorderSize.Height

    Case SM.YFIXEDFRAME
        Return SystemInformation.FixedFrameBorderSize.Height

    Case SM.XHTHUMB
        Return SystemInformation.HorizontalScrollBarThumbWidth

    ' WorkingArea is the primary display minus taskbars and docked bars, so these can be smaller
    ' than the monitor's bounds.
    Case SM.XFULLSCREEN
        Return SystemInformation.WorkingArea.Width

    Case SM.YFULLSCREEN
        Return SystemInformation.WorkingArea.Height

    Case SM.XSIZEFRAME
        Return SystemInformation.FrameBorderSize.Width

    Case SM.YSIZEFRAME
        Return SystemInformation.FrameBorderSize.Height

    Case SM.XEDGE
        Return SystemInformation.Border3DSize.Width

    Case SM.YSMCAPTION
        Return SystemInformation.SmallCaptionButtonSize.Height

    Case SM.XMAXIMIZED
        Return SystemInformation.PrimaryMonitorMaximizedWindowSize.Width

    Case SM.YMAXIMIZED
        Return SystemInformation.PrimaryMonitorMaximizedWindowSize.Height

    Case SM.VIRTUAL_LEFT
        Return SystemInformation.VirtualScreen.Left

    Case SM.VIRTUAL_TOP
        Return SystemInformation.VirtualScreen.Top

    Case SM.VIRTUAL_WIDTH
        Return SystemInformation.VirtualScreen.Width

    Case SM.VIRTUAL_HEIGHT
        Return SystemInformation.VirtualScreen.Height

    Case SM.MONITORS
        Return SystemInformation.MonitorCount

    ' Reached only when an integer outside 0–18 is cast to SM. Callers get -1 after the message
    ' box.
    Case Else
        MsgBox("SystemMetric, MetricCode=" & MetricCode)
        Return -1
    End Select

End Function

''' <summary>
''' Bit 1 of OptionMask picks the primary monitor's full bounds. Otherwise the origin comes from the
''' virtual screen, and the size comes from the virtual screen only when there is more than one
''' monitor. Example: one 1920x1080 monitor with a 40-pixel bottom taskbar gives 0,0,1920,1040
''' without the bit and 0,0,1920,1080 with it.
''' </summary>
Public Sub ScreenGetDimensions(ByRef Left As Integer, ByRef Top As Integer, _
    ByRef Width As Integer, ByRef Height As Integer, ByVal OptionMask As Short)

Try
    ' Callers see -1 in every output if anything below throws before assignment.
    Left = -1 : Top = -1 : Width = -1 : Height = -1

    Dim PrimaryMonitorFlag As Boolean
    PrimaryMonitorFlag = (OptionMask And 1) <> 0
    If PrimaryMonitorFlag Then
        Dim Rect As Rectangle
        Rect = Screen.PrimaryScreen.Bounds
        Left = Rect.Left
        Top = Rect.Top
        Width = Rect.Width
        Height = Rect.Height
    Else
        Left = SystemMetric(SystemMetricsX.SM.VIRTUAL_LEFT)
        Top = SystemMetric(SystemMetricsX.SM.VIRTUAL_TOP)
        ' With a single monitor the size falls back to the working area, while Left and Top still
        ' come from the virtual screen.
        If SystemMetric(SystemMetricsX.SM.MONITORS) > 1 Then
            Width = SystemMetric(SystemMetricsX.SM.VIRTUAL_WIDTH)
            Height = SystemMetric(SystemMetricsX.SM.VIRTUAL_HEIGHT)
        Else
            Width = SystemMetric(SystemMetricsX.SM.XFULLSCREEN)
            Height = SystemMetric(SystemMetricsX.SM.YFULLSCREEN)
        End If
    End If
Catch ex As Exception
    ExceptionMessage(ex, "")
End Try
End Sub

End Module

Module T_OR_FX

Public Function BooleanToStrTrueOrFalse(ByVal IVal As Boolean) As String
    If IVal = True Then Return "True" Else Return "False"
End Function

''' <summary>
''' Negative input gives 0. For example -3 gives 0 and 7 gives 1.
''' </summary>
Public Function ZeroOrOne(ByVal IVal As Short) As Short
    If IVal > 0 Then Return 1 Else Return 0
End Function
Public Function BooleanToZeroOrOne(ByVal BoolVal As Boolean) As Short
    If BoolVal = True Then Return 1 Else Return 0
End Function
''' <summary>
''' Any nonzero value is True. So -1 gives True here, but ZeroOrOne(-1) gives 0.
''' </summary>
Public Function ZeroOrOne16ToBoolean(ByVal IVal As Short) As Boolean
    If IVal = 0 Then Return False Else Return True
End Function

Public Function ZeroOrOne32ToBoolean(ByVal IVal As Integer) As Boolean
    If IVal = 0 Then Return False Else Return True
End Function
''' <summary>
''' The two results differ in case on purpose of display: "YES" versus "no".
''' </summary>
Public Function YESnoBoolean(ByVal IVal As Boolean) As String
    If IVal = True Then Return "YES" Else Return "no"
End Function

End Module

''' <summary>
''' Builds one table per TableOpen/TableClose cycle. It works either through a DAO TableDef or, in
''' SQL-only mode, by queuing CREATE/ALTER statements in SqlArray.
''' </summary>
Friend Class clsTableCreator

    Private dbs As DAO.Database, Tbl As DAO.TableDef
    Private TableName As String = ""
    Private PrimaryHaveKeyFlag As Boolean = False
    ''' <summary>
    ''' True unless AddPrimaryKey receives bit 1. TableClose and ValidatePrimaryKey both read it.
    ''' </summary>
    Private PrimaryAutoIncrementFlag As Boolean = True
    Private PrimaryKeyFieldName As String = ""

    Private SqlOnlyFlag As Boolean
    ''' <summary>
    ''' SqlArray is used from index 1 upward and slot 0 stays empty. NSql is the last filled index
    ''' and MaxNSql is the array's upper bound.
    ''' </summary>
    Private MaxNSql As Integer
    Private NSql As Integer
    Private SqlArray() As String

''' <summary>
''' A TableDef is created even in SQL-only mode. NSql resets to 1, so reusing an instance starts a
''' fresh statement list.
''' </summary>
Public Sub TableOpen(ByRef PassedDbs As DAO.Database, _
   ByVal PassedTableName As String, Optional ByVal PassedSqlOnlyFlag As Boolean = False)
Try

    TableName = PassedTableName
    SqlOnlyFlag = PassedSqlOnlyFlag

    dbs = PassedDbs

    Tbl = dbs.CreateTableDef(TableName)
    Tbl.SourceTableName = TableName


    ' Starting capacity. AddField grows it by 10 whenever NSql passes it.
    MaxNSql = 20
    ReDim SqlArray(0 To MaxNSql)

    NSql = 1
    ' This holds no columns yet. When a primary key was added, TableClose appends the key column
    ' to it; otherwise it takes the first field in its place.
    SqlArray(NSql) = "CREATE TABLE " & TableName



Catch ex As Exception
    Dim Msg As String
    Msg = "Routine = Open" & vbCrLf & _
    "Database = " & dbs.Name & vbCrLf & "Table = " & TableName
    ExceptionMessage(ex, Msg)
End Try

End Sub

''' <summary>
''' Only records the key in SQL-only mode, because TableClose builds the key column into the CREATE
''' TABLE. A second call overwrites the field name. Bit 1 of OptionMask turns off auto-increment:
''' OptionMask=1 makes TableClose try "int PRIMARY KEY" instead of COUNTER.
''' </summary>
Public Sub AddPrimaryKey(ByVal FieldName As String, Optional OptionMask As Short = 0)
Try
    PrimaryHaveKeyFlag = True
    PrimaryKeyFieldName = FieldName
    PrimaryAutoIncrementFlag = ((OptionMask And 1) = 0)


    If SqlOnlyFlag Then
    Else
        Dim Err As Boolean
        TableCreatePrimaryKeyIndex(Tbl, "Index" & FieldName, FieldName, Err, OptionMask)
        If Err Then
            Dim Msg As String
            Msg = "TableCreator.AddPrimaryKey error" & vbCrLf & vbCrLf & "Table = " & TableName & _
            vbCrLf & "Field = " & FieldName
            ' Caught by this method's own Catch, so the failure goes to ExceptionMessage and does
            ' not reach the caller.
            Throw New Exception(Msg)
        End If
    End If

Catch ex As Exception
    Dim Msg As String
    Msg = "Routine = AddPrimaryKey" & vbCrLf & "Table = " & TableName & vbCrLf & "Field = " & FieldName
    ExceptionMessage(ex, Msg)
End Try
End Sub

''' <summary>
''' Maps TcDataType to a DAO type. It then either adds the field to the TableDef or queues one ALTER
''' TABLE statement.
''' </summary>
Public Sub AddField(ByVal FieldName As String, ByVal DataType As TcDataType, _
    Optional ByVal OptionMask As Short = 0, Optional ByVal MaxLenStr As Integer = -1)

Try
    Dim DaoFieldType As DataTypeEnum


    Select Case DataType
    Case TcDataType.BOOLEAN
        DaoFieldType = DataTypeEnum.dbBoolean
    Case TcDataType.LONG
        DaoFieldType = DataTypeEnum.dbLong
    Case TcDataType.INTEGER
        DaoFieldType = DataTypeEnum.dbInteger
    Case TcDataType.SINGLE
        DaoFieldType = DataTypeEnum.dbSingle
    Case TcDataType.DOUBLE
        DaoFieldType = DataTypeEnum.dbDouble
    Case TcDataType.MEMO
        DaoFieldType = DataTypeEnum.dbMemo
    Case TcDataType.DATE
        DaoFieldType = DataTypeEnum.dbDate
    Case TcDataType.LONGBINARY
        DaoFieldType = DataTypeEnum.dbLongBinary
    Case TcDataType.STRING
        DaoFieldType = DataTypeEnum.dbText
    Case TcDataType.BIGINT
        DaoFieldType = DataTypeEnum.dbBigInt
    Case Else
        MsgBox("AddField - Unknown DataType = " & DataType.ToString)
    End Select

    If SqlOnlyFlag Then
        NSql += 1
        ' Example: the 21st statement makes NSql 21 while MaxNSql is 20, so the array grows to
        ' bound 30 and keeps its contents.
        If NSql > MaxNSql Then MaxNSql += 10 : ReDim Preserve SqlArray(0 To MaxNSql)

        Dim AccessFieldTypeStr As String
        AccessFieldTypeStr = DaoFieldTypeToAccessFieldTypeStr(DaoFieldType)
        ' Plain text columns become CHAR. Only an explicit positive MaxLenStr turns them into
        ' VARCHAR(n).
        Select Case AccessFieldTypeStr
        Case "VARCHAR"
            AccessFieldTypeStr = "CHAR"
        End Select

        If DaoFieldType = DataTypeEnum.dbText Then
            If MaxLenStr > 0 Then
                AccessFieldTypeStr = "VARCHAR(" & MaxLenStr & ")"
            End If
            ' The NULL/NOT NULL suffix is added only for text. Bit 1 allows NULL. Example:
            ' AddField("Name", STRING, 0, 50) queues "ALTER TABLE T ADD [Name] VARCHAR(50) NOT
            ' NULL".
            If (OptionMask And 1) = 0 Then
                AccessFieldTypeStr &= " NOT NULL"
            Else
                AccessFieldTypeStr &= " NULL"
            End If
        End If

        SqlArray(NSql) = "ALTER TABLE " & TableName & " ADD [" & FieldName & "] " & AccessFieldTypeStr

    Else
        ' OptionMask and MaxLenStr pass through unchanged to TableAddField.
        TableAddField(Tbl, FieldName, DaoFieldType, OptionMask, MaxLenStr)
    End If

Catch ex As Exception
    Dim Msg As String
    Msg = "Routine = AddField" & vbCrLf & "Table = " & TableName & vbCrLf & "Field = " & FieldName
    ExceptionMessage(ex, Msg)
End Try
End Sub

''' <summary>
''' In SQL-only mode, statement 1 is either run with the key column or folded into statement 2. The
''' rest then run in order. With no key and no fields, the bare CREATE TABLE runs as it is.
''' </summary>
Public Sub TableClose()
Dim iSql As Integer = 0
Try
    If SqlOnlyFlag Then
        For iSql = 1 To Me.NSql
            If iSql = 1 And Me.PrimaryHaveKeyFlag Then
                Dim nSubSql As Integer = 1
                If Not Me.PrimaryAutoIncrementFlag Then nSubSql = 2
                Dim SqlStr As String = String.Empty
                Dim Err As Integer = -1
                ' Tries the numbered forms in order while nSubSql is below 3, stopping at the
                ' first that SqlExecute2 reports as 0. A non-auto key skips the COUNTER form.
                While Err <> 0 And nSubSql < 3
                    Select Case nSubSql
                    Case 1
                        SqlStr = Me.SqlArray(1) & " (" & PrimaryKeyFieldName & " COUNTER)"
                    Case 2
                        SqlStr = Me.SqlArray(1) & " (" & PrimaryKeyFieldName & " int PRIMARY KEY)"
                    Case 3
                        SqlStr = Me.SqlArray(1) & " (" & PrimaryKeyFieldName & " LONG UNIQUE)"
                    End Select
                    Err = SqlExecute2(Me.dbs, SqlStr)
                    nSubSql += 1
                End While
                If Err <> 0 Then Throw New Exception("Routine = Close" & vbCrLf & "Database = " & dbs.Name & _
                                vbCrLf & "First SQL = " & SqlStr & vbCrLf & "ErrNumber = " & Err)
            ElseIf iSql = 1 And Me.NSql > 1 Then
                ' A table needs a column, so the first field's ALTER TABLE becomes the CREATE
                ' TABLE that runs next.
                Me.SqlArray(2) = Replace(Me.SqlArray(2), "ALTER TABLE " & TableName & " ADD ", Me.SqlArray(1) & " (", 1, 1) & ")"
            Else
                SqlExecute(dbs, Me.SqlArray(iSql), 0)
            End If
        Next
    Else
        dbs.TableDefs.Append(Tbl)
        If Me.PrimaryHaveKeyFlag Then
            Try
                ' Takes the last TableDefs entry as the table just appended.
                Dim n As Integer = dbs.TableDefs.Count - 1
                Dim iPrimary As Integer = -1
                Dim oTableDef As DAO.TableDef = dbs.TableDefs(n)
                Dim iField As Integer
                For iField = 0 To oTableDef.Fields.Count - 1
                    If oTableDef.Fields(iField).Name = PrimaryKeyFieldName Then
                        iPrimary = iField : Exit For
                    End If
                Next
                oTableDef = Nothing

            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
        End If
    End If

    Me.Tbl = Nothing

    ' Runs in both modes. The mask mirrors AddPrimaryKey's bit 1.
    If Me.PrimaryHaveKeyFlag Then
        Dim ValidateOptionMask As Short = 0
        If Not Me.PrimaryAutoIncrementFlag Then ValidateOptionMask = 1
        ValidatePrimaryKey(Me.dbs, TableName, PrimaryKeyFieldName, ValidateOptionMask)
    End If

    ' The instance needs TableOpen again before further use.
    Me.dbs = Nothing

Catch ex As Exception

    ' iSql is declared outside the Try, so it still holds the index of the statement that failed.
    Dim SqlOrTableMsg As String
    If SqlOnlyFlag Then
        SqlOrTableMsg = "SQL = " & SqlArray(iSql)
    Else
        SqlOrTableMsg = "Table = " & TableName
    End If

    Throw New Exception(ex.Message & vbCrLf & vbCrLf & _
       "Routine = Close" & vbCrLf & "Database = " & dbs.Name & vbCrLf & SqlOrTableMsg)
End Try
End Sub

''' <summary>
''' Returns -1 once TableClose has cleared Tbl. In SQL-only mode it returns 0, because fields go to
''' SqlArray and not to Tbl.
''' </summary>
Public Function FieldCount() As Integer
Try
    Return Tbl.Fields.Count

Catch ex As Exception
    Return -1
End Try
End Function


''' <summary>
''' Writes one line per field with its name, DAO type, attributes and AllowZeroLength. Returns an
''' empty string after reporting an error.
''' </summary>
Public Function FieldDump() As String
Try
    Dim SB As New System.Text.StringBuilder

    SB.AppendLine("Table = " & TableName)

    With Tbl.Fields
        SB.AppendLine("Field Count = " & .Count)
        Dim iField As Integer
        For iField = 0 To .Count - 1
            Dim fff As DAO.Field = Me.Tbl.Fields.Item(iField)
            SB.AppendLine(fff.Name & "  " & fff.Type.ToString & "  " & fff.Attributes.ToString & "  " & fff.AllowZeroLength.ToString)
            fff = Nothing
        Next
    End With

    Return SB.ToString

Catch ex As Exception
    ExceptionMessage(ex, "")
End Try
    Return String.Empty
End Function

''' <summary>
''' After TableClose in the no-key case, statement 2 shows its rewritten CREATE TABLE form.
''' </summary>
Public Function SqlDump() As String
Try
    Dim SB As New System.Text.StringBuilder

    SB.AppendLine("Table = " & TableName)

    SB.AppendLine("SQL Count = " & NSql)

    For iSql As Integer = 1 To NSql
        SB.AppendLine(SqlArray(iSql))
    Next

    Return SB.ToString

Catch ex As Exception
    ExceptionMessage(ex, "")
End Try
    Return String.Empty
End Function


End Class

Module TaskbarX

    Private Const GWL_EXSTYLE As Integer = (-20)
    Private Const WS_EX_APPWINDOW As Integer = &H40000

    Private Const SW_SHOWNOACTIVATE As Short = 4
    Private Const SW_HIDE As Short = 0
    Private Const SW_SHOW As Short = 5


    ''' <summary>
    ''' The form is shown first. ShowInTaskbar is assigned only when it differs, because changing it
    ''' on a shown form makes Windows Forms recreate the handle. Bit 1 of OptionMask brings the form
    ''' to the front afterwards.
    ''' </summary>
    Public Sub TaskbarShow(ByVal PassedForm As Form, ByVal ShowInTaskbarFlag As Boolean, ByVal OptionMask As Short)
    Try
        Dim BringToFrontFlag As Boolean
        BringToFrontFlag = ((OptionMask And 1) <> 0)

        PassedForm.Show()
        If Not PassedForm.ShowInTaskbar = ShowInTaskbarFlag Then
            PassedForm.ShowInTaskbar = ShowInTaskbarFlag
        End If
        If BringToFrontFlag Then
            PassedForm.BringToFront()
        End If

    Catch ex As Exception
        ExceptionMessage(ex, "")
    End Try
    End Sub


    ''' <summary>
    ''' The private constructor blocks instantiation. The window-long imports use the ANSI entry
    ''' points with 32-bit values, and SetLastError lets Marshal.GetLastWin32Error report failures.
    ''' </summary>
    Friend NotInheritable Class NativeMethods
        Private Sub New()
        End Sub
        <System.Runtime.InteropServices.DllImportAttribute("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, EntryPoint:="GetWindowLongA", ExactSpelling:=True, SetLastError:=True)> _
        Friend Shared Function GetWindowLong(ByVal Hwnd As IntPtr, ByVal nIndex As Integer) As Integer
        End Function
        <System.Runtime.InteropServices.DllImportAttribute("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, EntryPoint:="SetWindowLongA", ExactSpelling:=True, SetLastError:=True)> _
        Friend Shared Function SetWindowLong(ByVal Hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
        End Function

        <System.Runtime.InteropServices.DllImportAttribute("USER32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, EntryPoint:="ShowWindow", ExactSpelling:=True, SetLastError:=True)> _
        Friend Shared Function ShowWindow(ByVal Hwnd As IntPtr, ByVal nCmdShow As Integer) As Integer
        End Function
    End Class

End Module
End Namespace
