' Three entry points manage a grid's column layout. One opens a modal column-editing dialog, one
' rebuilds the layout from each field's defaults, and one makes every field's column visible. The
' last two walk field ids from MinFieldId to MaxFieldId, fetch each field's record into one reused
' GridDataRecord via GetValuesFromFieldId, and show a wait cursor around the work. Errors are
' reported, not rethrown, with the last field id and index added.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraGrid
Namespace sqrot
Module XtraGridColumnsX

    '-----------------------------------------------------------------------------------
    ' called to Create Grid Structures from DataTable or XML
    '   Do not use Application.DoEvents in this routine
    '-----------------------------------------------------------------------------------
    Public Sub XtraGridColumnsModify(ByVal ParentForm As Form, ByVal GridControl As GridControl, _
                                     ByRef GridInfo As clsGridDataInformation, ByVal GridName As String)


        Try


            ' The form's properties must be set before ShowDialog; Using disposes the dialog once
            ' it closes, even if an exception is thrown.
            Using ThisForm As New frmXtraGridColumns

            ThisForm.GridInfo = GridInfo
            ThisForm.PassedGridControl = GridControl
            ThisForm.GridName = GridName

            ThisForm.ShowDialog(ParentForm)

            End Using

        Catch ex As Exception
            ' Swallowing the exception here means the caller continues as if the dialog had closed
            ' normally.
            ExceptionMessage(ex)
        End Try

    End Sub


    '-----------------------------------------------------------------------------------
    '   default all Fields to being displayed
    '-----------------------------------------------------------------------------------
    Public Sub XtraGridColumnsDefaultAll(ByVal ParentForm As Form, ByVal GridControl As GridControl, ByRef GridInfo As clsGridDataInformation)
        Dim FieldId As Integer
        Dim GridInfoIndex As Integer


        ' The pop at the end sits outside the Try, so the cursor is restored after a caught
        ' exception as well.
        MousePointerX.MousePush(ParentForm)

        Try

            Dim DataRecord As New GridDataRecord

            Dim ColArray As EnumXtragridBand
            Dim N As Integer

            '----------------------------------------------------------------------------------
            '   Get the Normal, and Visible arrays
            '----------------------------------------------------------------------------------
            With GridInfo
                N = .NItem

                ' Bound N gives N+1 slots, and records are stored at GridInfoIndex - 1; with NItem
                ' = 3 and indices 1..3, slots 0..2 are filled and slot 3 keeps its default.
                Dim FileFieldIDs(N) As EnumXtragridBand
                Dim FieldIds() As Integer
                Dim Widths() As Integer
                Dim Fields() As String

                ReDim Fields(N)
                ReDim FieldIds(N)
                ReDim Widths(N)

                ' Each pass overwrites DataRecord and GridInfoIndex, so their values must be used
                ' before the next iteration.
                For FieldId = .MinFieldId To .MaxFieldId
                    .GetValuesFromFieldId(FieldId, DataRecord, GridInfoIndex)

                    ' A fixed-left flag puts the column in the fixed-left band; any other field
                    ' goes to the normal band.
                    If DataRecord.FixedLeftFlag Then
                        ColArray = EnumXtragridBand.FixedLeft
                    Else
                        ColArray = EnumXtragridBand.Normal
                    End If

                    Fields(GridInfoIndex - 1) = DataRecord.FieldName
                    FileFieldIDs(GridInfoIndex - 1) = ColArray
                    FieldIds(GridInfoIndex - 1) = FieldId
                    Widths(GridInfoIndex - 1) = DataRecord.DefaultWidth
                Next


                ' The four arrays are parallel, so entry i of each describes the same column.
                XtraGridRout1X.XtraGridColumnsRestore2(GridControl, Fields, FileFieldIDs, FieldIds, Widths, 0)

            End With

        Catch ex As Exception
            ' FieldId and GridInfoIndex are declared before the Try so the message can report the
            ' field being handled when the failure happened.
            Dim InfoMessage As String = "FieldId=" & FieldId & ", GridInfoIndex=" & GridInfoIndex
            ExceptionMessage(ex, InfoMessage)
        End Try

        MousePointerX.MousePop(ParentForm)

    End Sub

    '-----------------------------------------------------------------------------------
    '   Set all Fields so that they can be displayed
    '-----------------------------------------------------------------------------------
    Public Sub XtraGridColumnsShowAll(ByVal ParentForm As Form, _
                                        ByVal GridControl As GridControl, _
                                        ByRef GridInfo As clsGridDataInformation)
        Dim GridInfoIndex As Integer
        Dim FieldId As Integer

        MousePointerX.MousePush(ParentForm)

        Try

            Dim Data As clsGridDataInformation
            Dim DataRecord As GridDataRecord

            Data = GridInfo

            DataRecord = New GridDataRecord

            With Data
                For FieldId = .MinFieldId To .MaxFieldId
                    .GetValuesFromFieldId(FieldId, DataRecord, GridInfoIndex)

                    ' Only hidden columns are switched on, so already visible ones are left
                    ' untouched.
                    If Not XtraGridRout1X.XtraGridColumnIsVisible(GridControl, DataRecord.FieldName) Then
                        XtraGridRout1X.XtraGridColumnVisiblePut(GridControl, DataRecord.FieldName, True)
                    End If

                    Dim Width As Integer

                    Width = XtraGridRout1X.XtraGridColumnWidthGet(GridControl, DataRecord.FieldName)

                    ' This enforces a minimum width: a width of 10 becomes 16, while 40 is kept.
                    If Width < 16 Then
                        XtraGridRout1X.XtraGridColumnWidthPut(GridControl, DataRecord.FieldName, 16)
                    End If

                Next
            End With

        Catch ex As Exception
            Dim InfoMessage As String = "FieldId=" & FieldId & ", GridInfoIndex=" & GridInfoIndex
            ExceptionMessage(ex, InfoMessage)
        End Try

        ' This runs after success or a caught error, matching the push above.
        MousePointerX.MousePop(ParentForm)

    End Sub
End Module
End Namespace
