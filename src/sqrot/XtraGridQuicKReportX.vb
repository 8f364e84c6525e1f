' Lets the user pick which grid columns to export, then exports the grid with that column set. The
' current column layout is saved under the key "XtraGridQuick" first and restored after the
' export. In between, arrays indexed by field id are filled from GridInfo and the grid, the fields
' named in SelectedStr are pre-checked, and a selection dialog edits those checks before they are
' applied as column visibility.
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace sqrot
Module XtraGridQuicKReportX

Public Sub XtraGridQuicKReport(ByVal CallingForm As Form, _
                               ByVal GridControl As DevExpress.XtraGrid.GridControl, _
                               ByRef GridInfo As clsGridDataInformation, _
                               ByVal GridName As String, _
                               ByVal SelectedStr As String, _
                               ByVal OutputFolder As String)

    Dim i As Integer
    Dim SelectedFields() As String
    Dim VisibleFields() As String
    Dim SelectedFieldIds() As Integer
    Dim VisibleFieldIdFlag() As Boolean
    Dim VisibleFieldWidth() As Integer
    Dim NSelected As Integer
    Dim NVisible As Integer
    Dim FieldCaption() As String
    Dim SelectedFieldCaption() As String
    Dim SelectedFieldFlag() As Boolean
    Dim SelectedFieldId() As Integer
    Dim ReturnValue As MsgBoxResult
    Dim FieldId As Integer
    Dim frm As frmXtraGridSelectFields

    Try

        XtraGridInternalColumnsSave("XtraGridQuick", GridControl)

        ' SelectedStr is a comma-separated list of field names. SelectedFieldIds is filled from
        ' index 1, so "Name,Date" gives NSelected 2 with ids in slots 1 and 2.
        SelectedFields = Split(SelectedStr, ",")
        NSelected = SelectedFields.Length
        ReDim SelectedFieldIds(NSelected)

        For i = 0 To NSelected - 1
            SelectedFieldIds(i + 1) = GridInfo.FieldIdFromFieldName(SelectedFields(i))
        Next i

        NVisible = GridInfo.NItem
        ' ReDim takes an upper bound, so each array holds NVisible + 1 slots and field ids up to
        ' NVisible can index them directly.
        ReDim VisibleFields(NVisible)
        ReDim FieldCaption(NVisible)
        ReDim VisibleFieldWidth(NVisible)
        ReDim VisibleFieldIdFlag(NVisible)

        With GridInfo
            For i = .MinFieldId To .MaxFieldId
                VisibleFields(i) = GridInfo.FieldNameFromFieldId(i)
                FieldCaption(i) = GridInfo.ColumnCaptionFromFieldId(i)
                VisibleFieldWidth(i) = XtraGridColumnWidthGet(GridControl, VisibleFields(i))
                VisibleFieldIdFlag(i) = XtraGridColumnIsVisible(GridControl, VisibleFields(i))
            Next
        End With

        ReDim SelectedFieldId(NVisible)
        ReDim SelectedFieldCaption(NVisible)
        ReDim SelectedFieldFlag(NVisible)

        With GridInfo
            For i = .MinFieldId To .MaxFieldId
                SelectedFieldId(i) = i
                SelectedFieldCaption(i) = FieldCaption(i)
                SelectedFieldFlag(i) = False
            Next

            For i = 1 To NSelected
                FieldId = SelectedFieldIds(i)
                ' Names that map to an id outside MinFieldId..MaxFieldId are skipped and not
                ' checked.
                If FieldId >= .MinFieldId And FieldId <= .MaxFieldId Then SelectedFieldFlag(FieldId) = True
            Next i
        End With

        frm = New frmXtraGridSelectFields
        frm.FormCaption = GridName
        frm.PromptStr = "Select Fields to Export"
        frm.NItem = NVisible
        frm.CaptionArray = SelectedFieldCaption
        frm.SelectedFlag = SelectedFieldFlag
        frm.ShowDialog(CallingForm)
        
        ReturnValue = frm.ReturnValue
        ' The dialog's flag array is read back, so the user's choices replace the pre-checked
        ' ones.
        SelectedFieldFlag = frm.SelectedFlag
        
        frm.Dispose()
        frm = Nothing
        
        ' Cancelling returns before any column visibility changes and before the export.
        If Not (ReturnValue = MsgBoxResult.Ok) Then Exit Sub

        For i = 0 To NVisible - 1
            XtraGridColumnVisiblePut(GridControl, VisibleFields(SelectedFieldId(i)), SelectedFieldFlag(i))
        Next

        Call XtraGridExport2(GridControl, GridName, OutputFolder)
        XtraGridInternalColumnsRestore("XtraGridQuick", GridControl)

    Catch ex As Exception
        ExceptionMessage(ex, "")
    End Try
    End Sub
End Module
End Namespace
