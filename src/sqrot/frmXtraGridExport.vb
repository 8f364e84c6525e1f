' A dialog that asks for an export format and an output path. Choosing a format radio button
' rewrites the path's extension. OK validates the path, records the chosen type in ExportType and
' closes; Cancel closes without changing it. Every close saves the checked format and the form
' width to the registry, and Load restores both. Layout is computed by MeResize, but only after
' the first Activated event.
#Region "Option directives, imports"

Option Explicit On
Option Infer Off
Option Strict On

Imports sqrot.XtraGridExportX

#End Region


Namespace sqrot
Public Class frmXtraGridExport
#Region "Data declarations"

    'PUBLIC ********************************************************************************************
    Public FormCaption As String = String.Empty
    ''' <summary>
    ''' Stays None unless cmdOK_Click passes validation, so after closing None means the user did
    ''' not confirm.
    ''' </summary>
    Friend ExportType As XgExportType
    ''' <summary>
    ''' Load copies any preset value into the text box, and OK overwrites this with the trimmed
    ''' text.
    ''' </summary>
    Public OutputPathname As String

    'PRIVATE *******************************************************************************************
    ' Registry keys
    Private Const REG_EXPORT_TYPE As String = "XtraGridExportType"
    Private Const REG_FORM_WIDTH As String = "XtraGridFormWidth"

    ' Initial default width
    Private Const DEFAULT_WIDTH As Int32 = 600

    ' Maximum and minimum widths allowed
    Private Const MIN_WIDTH As Int32 = 450
    Private Const MAX_WIDTH As Int32 = 1500

    ' Resize
    Private ThisFormFtt As Boolean = True
    ''' <summary>
    ''' Extension of the currently checked format, handed to the browse dialog; only
    ''' MeUpdateExtension sets it.
    ''' </summary>
    Private CurExtension As String = String.Empty

#End Region


#Region "Control events"
    ' *********************************************************************************************
    ' * Control events
    ' *********************************************************************************************

    Private Sub optRtf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRtf.CheckedChanged
        If Me.optRtf.Checked Then
            ' Only the newly checked button acts, since unchecking the previous one also raises
            ' CheckedChanged.
            MeUpdateExtension(".rtf")
        End If
    End Sub

    Private Sub optPdf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPdf.CheckedChanged
        If Me.optPdf.Checked Then
            MeUpdateExtension(".pdf")
        End If
    End Sub

    Private Sub optText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optText.CheckedChanged
        If Me.optText.Checked Then
            MeUpdateExtension(".txt")
        End If
    End Sub

    Private Sub optHTML_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHTML.CheckedChanged
        If Me.optHTML.Checked Then
            MeUpdateExtension(".html")
        End If
    End Sub

    Private Sub optExcel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExcel.CheckedChanged
        If Me.optExcel.Checked Then
            MeUpdateExtension(".xlsx")
        End If
    End Sub

    Private Sub optXLS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optXLS.CheckedChanged
        If Me.optXLS.Checked Then
            MeUpdateExtension(".xls")
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Me.OutputPathname = Me.txtOutputPathname.Text.Trim

            ' On an invalid path the form stays open and ExportType keeps its previous value.
            If Not ValidPathnameX.ValidOutputPathname("Output", Me.OutputPathname) Then Exit Sub

            Me.ExportType = MeGetExportType()
            Me.Close()

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Runs once: the flag is cleared first so MeResize will lay out, after the width limits
        ' are applied.
        If Me.ThisFormFtt Then
            Me.ThisFormFtt = False

            ' Only allow the user to resize the form width
            NetMisc.FormResizeWidthOnly(Me, MIN_WIDTH, MAX_WIDTH)

            ' Manual resize
            MeResize()
        End If
    End Sub

    Private Sub Me_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Write export type to the registry
            RegistryX.RegistryWriteInt16(REG_EXPORT_TYPE, CType(MeGetExportType(), Int16))

            ' Write form width to the registry
            RegistryX.RegistryWriteInt32(REG_FORM_WIDTH, Me.Width)
        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ' *********************************************************************************************
    ' * Form events
    ' *********************************************************************************************
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Local copy of the saved choice, separate from the field Me.ExportType.
        Dim ExportType As XgExportType

        Try
            Me.ThisFormFtt = True
            ' Reset so a reused form instance reports None unless OK is confirmed again.
            Me.ExportType = XgExportType.None
            Me.Text = Me.FormCaption
            BlueOrBlackX.BlueOrBlackInitAll(Me, 0)

            Me.txtOutputPathname.Text = Me.OutputPathname

            ' Get the default export type from the registry

            ExportType = CType(RegistryX.RegistryReadInt32(REG_EXPORT_TYPE, CInt(XgExportType.HTML)), XgExportType)

            ' Checking a button raises its CheckedChanged, which gives the loaded path the
            ' matching extension and sets CurExtension before the user can browse.
            Select Case ExportType

                Case XgExportType.RTF
                    Me.optRtf.Checked = True
                Case XgExportType.PDF
                    Me.optPdf.Checked = True
                Case XgExportType.TEXT
                    Me.optText.Checked = True
                Case XgExportType.HTML
                    Me.optHTML.Checked = True
                Case XgExportType.EXCEL
                    Me.optExcel.Checked = True
                Case XgExportType.XLS
                    Me.optXLS.Checked = True
                ' Unknown stored values, including None, fall back to HTML.
                Case Else
                    Me.optHTML.Checked = True
            End Select

            ' Close the form on Escape or Ctrl+Q
            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)

            ' Restore form width
            Call RegistryX.RegistryRestoreWidth(Me, REG_FORM_WIDTH, MIN_WIDTH, MAX_WIDTH, DEFAULT_WIDTH)

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        MeResize()
    End Sub

    Private Sub MeResize()
        Dim ControlSpacing, ii, GroupBoxWidth As Int32
        Dim XFactor, YFactor As Single

        Try
            If Me.ThisFormFtt Then Exit Sub

            DpiRout.DpiGetScaleFactorsByForm(Me, XFactor, YFactor)
            ' An 8-pixel gap scaled for DPI; with XFactor 1.5 it becomes 12.
            ControlSpacing = CInt(XFactor * CSng(8))
            GroupBoxWidth = Me.ClientRectangle.Width

            'Adjust button width/location
            Call CenterRout.ButtonConsistentSpacing(True, GroupBoxWidth - (ControlSpacing * 2), Me.cmdOK, Me.cmdCancel, Nothing, Nothing)

            ' Adjust Groupbox width
            ii = GroupBoxWidth - (Me.GroupBox1.Left * 2)
            Me.GroupBox1.Width = ii
            ii = GroupBoxWidth - (Me.GroupBox2.Left * 2)
            Me.GroupBox2.Width = ii

            ' Adjust output file controls
            ii = Me.GroupBox2.Width - ControlSpacing - Me.cmdBrowseOutputFile.Width
            Me.cmdBrowseOutputFile.Left = ii
            ii = ii - ControlSpacing - Me.txtOutputPathname.Left
            Me.txtOutputPathname.Width = ii

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdBrowseOutputFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseOutputFile.Click
        ' Passes the text box itself, together with the extension of the checked format.
        GetPathX.TxtBrowseOutputPathnameWithExtension("Output File", Me.txtOutputPathname, Me.CurExtension, "")
    End Sub

    Private Sub MeUpdateExtension(ByVal Extension As String)
        Try
            Me.CurExtension = Extension
            ' Trims the typed path, drops its current extension and appends the new one.
            Me.txtOutputPathname.Text = FileRoutX.RemoveFileExtension(Me.txtOutputPathname.Text.Trim) & Me.CurExtension

        Catch ex As Exception
            ExceptionRout.ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Maps the checked radio button to its type; None is returned only when no button is checked.
    ''' </summary>
    Private Function MeGetExportType() As XgExportType
        If Me.optRtf.Checked Then
            Return XgExportType.RTF
        ElseIf Me.optPdf.Checked Then
            Return XgExportType.PDF
        ElseIf Me.optText.Checked Then
            Return XgExportType.TEXT
        ElseIf Me.optHTML.Checked Then
            Return XgExportType.HTML
        ElseIf Me.optExcel.Checked Then
            Return XgExportType.EXCEL
        ElseIf Me.optXLS.Checked Then
            Return XgExportType.XLS
        Else
            Return XgExportType.None
        End If
    End Function

#End Region


End Class
End Namespace
