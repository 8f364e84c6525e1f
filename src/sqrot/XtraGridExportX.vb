' Writes a DevExpress grid's contents to a file in one of several formats and can open the result
' in a viewer. XtraGridExport2 builds a default path from a caption and lets the user pick a
' format and path in frmXtraGridExport. It then splits the chosen path and passes it to
' XtraGridExport with an option mask of 0. XtraGridExport cleans the filename, picks the
' extension, may ask the user to confirm the path, sets print options on the card or grid view,
' and calls the matching grid export method. Both routines report exceptions through
' ExceptionMessage instead of letting them propagate.
Imports DevExpress.XtraGrid.GridControl
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Namespace sqrot
Module XtraGridExportX

    ''' <summary>
    ''' XtraGridExport2 treats NONE as nothing chosen and exits without exporting; PRINT has no
    ''' extension and writes no file, it only shows a message.
    ''' </summary>
    Friend Enum XgExportType
        NONE = 0
        EXCEL = 1
        HTML = 2
        TEXT = 3
        PRINT = 4
        PDF = 5
        RTF = 6
        XLS = 7
    End Enum


    ''' <summary>
    ''' Exports the contents of a grid control to a file.
    ''' </summary>
    ''' <param name="GridControl">Required</param>
    ''' <param name="ExportType">
    ''' </param>
    ''' <remarks>
    ''' ExportType will be 
    '''   EXCEL/HTML/TEXT/PDF/RTF/XLS/PRINT
    ''' </remarks>
    Public Sub XtraGridExport(ByVal GridControl As DevExpress.XtraGrid.GridControl,
                         ByVal ExportType As XgExportType,
                         ByVal PartialFilename As String,
                         ByVal OutputFolder As String, ByVal OptionMask As Short)
        ' Stays empty for NONE and PRINT, so those types add no extension to the path.
        Dim ext As String = String.Empty
        Dim Filename As String
        Dim NumCols As Integer
        Dim pathname As String
        Dim foldername As String
        Dim ShowFlag As Boolean
        Dim NoAskFlag As Boolean
        Dim EntireFolder As String
        Dim ApprovedFlag As Boolean
        Dim InitialSaveDate As Integer
        Const XLS_MAX_COLUMNS As Integer = 256
        Dim cardView As CardView
        Dim cardOptionsPrint As CardOptionsPrint
        Dim gridView As GridView
        Dim gridOptionsPrint As GridOptionsPrint

        Try
            EntireFolder = OutputFolder
            ' An empty folder falls back to the process's current directory.
            If EntireFolder.Length <= 0 Then EntireFolder = System.IO.Directory.GetCurrentDirectory()
            ' Path separators become spaces and colons are removed, so a caption such as "Q1/Q2:
            ' sales" becomes "Q1 Q2 sales" and cannot point into another folder or drive.
            Filename = PartialFilename.Replace("/", " ").Replace("\", " ") _
                                      .Replace(":", "")


            Select Case ExportType
                Case XgExportType.EXCEL : ext = ".xlsx"
                Case XgExportType.HTML : ext = ".html"
                Case XgExportType.TEXT : ext = ".txt"
                Case XgExportType.PDF : ext = ".pdf"
                Case XgExportType.RTF : ext = ".rtf"
                Case XgExportType.XLS : ext = ".xls"
                Case Else : MsgBox("XtraGridExport, Unknown ExportType")
            End Select

            ' Bit 1 of OptionMask forces the save dialog, and so does an empty filename, since
            ' there would be no file to write to.
            ShowFlag = (OptionMask And 1) <> 0 OrElse String.IsNullOrEmpty(Filename)

            ' Only with bit 1 set is the extension appended and the target folder checked;
            ' otherwise the filename is used as given, so the caller must include any extension
            ' itself.
            If (OptionMask And 1) <> 0 Then
                pathname = FolderAndFilename(EntireFolder, Filename & ext)
                ReplaceSubstring(pathname, ext & ext, ext, 2) ' in case user supplied extension, which becomes .EXT.EXT

                foldername = FolderFromPathname(pathname, 0)
                ' A path with no folder part, or a folder that FolderNotFound reports as missing,
                ' makes the dialog appear so the user can choose a usable location.
                If String.IsNullOrEmpty(foldername) Then
                    ShowFlag = True
                ElseIf FolderNotFound("", foldername, "Output folder", 1, "") Then
                    ShowFlag = True
                End If
            Else
                pathname = FolderAndFilename(EntireFolder, Filename)
            End If

            If ShowFlag Then
                InitialSaveDate = 1
                ' When ApprovedFlag comes back False the export ends with nothing written.
                GetOutputPathname("Output file", pathname, ext.ToUpper(), InitialSaveDate, ApprovedFlag, 0)
                If Not ApprovedFlag Then Exit Sub
            End If

            ' In case they are card views - not normal grid views
            If XtraGridRout1X.XtraGridIsCardView(GridControl) Then
                cardView = XtraGridRout1X.XtraGridViewGetCardView(GridControl)
                cardOptionsPrint = cardView.OptionsPrint
                cardOptionsPrint.PrintCardCaption = True
                cardOptionsPrint = Nothing
                NumCols = cardView.Columns.Count
                cardView = Nothing
            Else
                gridView = XtraGridRout1X.XtraGridViewGetGridView(GridControl)
                gridOptionsPrint = gridView.OptionsPrint
                ' Detail views are expanded and included so that master-detail grids export their
                ' child rows too.
                gridOptionsPrint.ExpandAllDetails = True
                gridOptionsPrint.PrintDetails = True
                gridOptionsPrint.AutoWidth = False      ' do not resize to fit page width
                gridOptionsPrint = Nothing
                NumCols = gridView.Columns.Count
                gridView = Nothing
            End If

            ' Bit 2 of OptionMask suppresses the viewer; with it clear, as in the call from
            ' XtraGridExport2, each exported file is opened afterwards with LaunchFileViewer.
            NoAskFlag = (OptionMask And 2) = 0

            Select Case ExportType
                Case XgExportType.EXCEL
                    GridControl.ExportToXlsx(pathname)
                    If NoAskFlag Then LaunchFileViewer(pathname, "XLSX Output", "", 3)

                Case XgExportType.HTML
                    GridControl.ExportToHtml(pathname)
                    If NoAskFlag Then LaunchFileViewer(pathname, "HTML Output", "", 3)

                Case XgExportType.TEXT
                    GridControl.ExportToText(pathname)
                    If NoAskFlag Then LaunchFileViewer(pathname, "Text Output", "", 3)

                Case XgExportType.PDF
                    GridControl.ExportToPdf(pathname)
                    If NoAskFlag Then LaunchFileViewer(pathname, "PDF Output", "", 3)

                Case XgExportType.RTF
                    GridControl.ExportToRtf(pathname)
                    If NoAskFlag Then LaunchFileViewer(pathname, "RTF Output", "", 3)

                Case XgExportType.XLS
                    ' A grid with 257 columns is refused before any file is written.
                    If NumCols > XLS_MAX_COLUMNS Then
                        Dim Message As String = "XLS format is limited to " & XLS_MAX_COLUMNS & " columns." & vbCrLf & _
                                                "This grid has " & NumCols & " columns."
                        MsgBox(Message)
                        Exit Sub
                    End If
                    GridControl.ExportToXls(pathname)
                    If NoAskFlag Then LaunchFileViewer(pathname, "XLS Output", "", 3)

                Case XgExportType.PRINT : MsgBox("PRINT not supported")
            End Select

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub


    ''' <summary>
    ''' The caption serves both as the dialog title and, with illegal characters removed, as the
    ''' suggested filename in the chosen or current folder.
    ''' </summary>
    Public Sub XtraGridExport2(ByVal GridControl As DevExpress.XtraGrid.GridControl, ByVal CaptionStr As String, Optional ByVal OutputFolder As String = "")
        Dim ExportType As XgExportType
        Dim EntireFolder As String
        Dim Filename As String
        Dim pathname As String
        Try

            If String.IsNullOrEmpty(OutputFolder) Then
                EntireFolder = System.IO.Directory.GetCurrentDirectory()
            Else
                EntireFolder = OutputFolder
            End If


            Filename = RemoveIllegalFilenameCharacters(CaptionStr)
            pathname = FolderAndFilename(EntireFolder, Filename)

            ' The form is pre-filled with the suggested path, and after ShowDialog its ExportType
            ' and OutputPathname hold the user's choice; both are read before Dispose.
            Dim Form = New frmXtraGridExport

            Form.FormCaption = "Grid Export - " & CaptionStr
            Form.OutputPathname = pathname
            Form.ShowDialog()

            ExportType = Form.ExportType
            pathname = Form.OutputPathname
            Form.Dispose()
            Form = Nothing

            ' Lets pending window messages, such as the repaint after the dialog closes, run
            ' before the export starts.
            DoEvents()

            If ExportType = XgExportType.NONE Then Exit Sub

            ' The chosen path is split because XtraGridExport takes the folder and filename
            ' separately and joins them again; mask 0 means no extension is added and no
            ' confirmation is asked unless the filename is empty.
            EntireFolder = FolderFromPathname(pathname, 0)
            Filename = FilenameFromPathname(pathname)

            XtraGridExport(GridControl, ExportType, Filename, EntireFolder, 0)


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


End Module
End Namespace
