' Shows a dialog that lets the user pick one or more entries from a VB Collection of strings,
' shown in a sortable, filterable grid, and returns the choice as a string in SelectedItem with
' SelectedFlag set. The caller sets the public fields, calls Init with the collection, then shows
' the form. Load reads the OptionMask bits, builds the column layout in MeGridInit, fills the grid
' in LoadData and restores any earlier selection. MeOk turns the selection back into text, and
' AfterNavigate keeps the buttons in step with the grid selection. In ID-and-text mode each item
' is split on colons into an ID and one or more columns.
Option Strict Off
Option Explicit On

Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports System.Text
Imports sqrot.XtraGridRout1X

Namespace sqrot
Friend Class frmCollectionSelectItem
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Caller-supplied settings, read in Load; changing them after the form loads has no effect.
	''' </summary>
	Public FormCaption As String = String.Empty
	''' <summary>
	''' Bit flags tested throughout Load, MeGridInit and LoadData: 1 ID-and-text format, 4 and 1024
	''' turn Cancel into Close (1024 also hides OK), 8 allows more than two columns, 16 best-fits
	''' columns, 32 shows Select All, 64 hides the ID column, 128 multi-select, 256 seeds the find
	''' panel, 512 sorts by ID, 4096/8192/16384 relabel OK.
	''' </summary>
	Public OptionMask As Short = 0
	''' <summary>
	''' Second flag set: 1 adds the Customize tool button, 2 clears a bit of the grid view flags, 4
	''' turns "&lt;colon&gt;" back into ":" in tokens, 8 makes MeOk return IDs rather than text.
	''' </summary>
	Public OptionMask2 As Short = 0
	''' <summary>
	''' Input and output: on entry it names the item(s) to preselect, in the same format MeOk
	''' writes; after OK it holds the result.
	''' </summary>
	Public SelectedItem As String = String.Empty
	''' <summary>
	''' Reset to False in Load and set True only by MeOk, so a Cancel or Escape close leaves it
	''' False.
	''' </summary>
	Public SelectedFlag As Boolean = False
	Public ColumnTitle As String = String.Empty
	Public CaptionIconId As MyMsgBox2X.MMB2 = MyMsgBox2X.MMB2.NONE
    ''' <summary>
    ''' Used only when CaptionIconId is CUSTOM.
    ''' </summary>
    Public CustomImageList As ImageList
	Public CustomIconId As Integer = -1
    ''' <summary>
    ''' A non-empty caption also resizes OK to the text width plus 32; OkWidth, applied after it,
    ''' wins if both are set.
    ''' </summary>
    Public OkCaption As String = ""
    Public OkWidth As Integer = -1

	Private Const GIF_NONE As Int32 = -1

	Private Const REG_FONT_SIZE As String = "CollectionSelectionFontSize"
	Private Const MIN_HEIGHT As Int32 = 200
	Private Const MIN_WIDTH As Int32 = 300
	Private Const DEFAULT_HEIGHT As Int32 = 400
	Private Const DEFAULT_WIDTH As Int32 = 350

	Private Const FIELDNAME_ID As String = "ID"
	Private Const FIELDNAME_TEXT As String = "Text"
	Private Const FIELDNAME_EXTRA As String = "Extra"

	''' <summary>
	''' Set from OptionMask in Load; MeGridInit needs them before LoadData runs.
	''' </summary>
	Private FormatIsIdAndTextFlag As Boolean = False
	''' <summary>
	''' True while LoadData fills the grid, so that AfterNavigate ignores the grid events that
	''' filling raises.
	''' </summary>
	Private LoadDataIpFlag As Boolean = False
	Private MoreThanTwoColumnsFlag As Boolean = False
	Private MultiSelectFlag As Boolean = False
	''' <summary>
	''' First-activation flag; the Activated work runs only once per showing.
	''' </summary>
	Private ThisFormFtt As Boolean = True

	''' <summary>
	''' Column count including the ID column; ColumnCaption and IntegerColumnFlag are sized from it
	''' and indexed 0 to NCol-1.
	''' </summary>
	Private NCol As Integer = 1
	Private ColumnCaption() As String
	Private IntegerColumnFlag() As Boolean

	Private MeGridInfo As clsGridDataInformation = New clsGridDataInformation
	Private GridDataTable As DataTable

	Private LocalCollection As Collection
	Private NItemsInCollection As Integer

	''' <summary>
	''' Toolbar item identifiers returned by the toolbar routines, indexed by IM;
	''' Toolbar1_ItemClicked compares clicked tags against them.
	''' </summary>
	Private TB(3) As Integer
	Private Enum IM
		FONT = 0
		EXPORT = 1
		CUSTOMIZE = 2
		dimension = 3
	End Enum

	''' <summary>
	''' Image indexes into ImageList1, shared by the toolbar and the button pictures.
	''' </summary>
	Private Enum LIL
		FONT
		EXPORT
		[CLOSE]
		DELETE
		DOWNLOAD
		SELECT_ALL
		CUSTOMIZE
	End Enum

	''' <summary>
	''' Must be called before the form loads, because Load and MeGridInit read the collection; the
	''' form holds it until FormClosed.
	''' </summary>
	Public Sub Init(ByRef PassedCollection As Collection)
		LocalCollection = PassedCollection
	End Sub

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		Try
			' Resizing, focus and the find-panel seed wait until the form is first shown, because
			' the sizes restored in Load are final only then.
			If ThisFormFtt Then
				ThisFormFtt = False
				MeResize()
                SetFocusTo(GridControl1)
                ' With OptionMask bit 256 the incoming SelectedItem is used as find-panel text, so
                ' the grid opens filtered to it.
                If (OptionMask And 256) <> 0 Then XtraGridFindPanelTextPut(GridControl1, SelectedItem)
				FormEnsureVisible(True, Me)
			End If
		Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try
	End Sub

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SelectedFlag = False
		ThisFormFtt = True

        Try
            Me.Text = FormCaption

            lblNSelected.Text = ""
            ' MeGridInit splits this title on colons for the column captions, so it must be
            ' non-empty first.
            If String.IsNullOrEmpty(ColumnTitle) Then ColumnTitle = FIELDNAME_TEXT

            FormatIsIdAndTextFlag = ((OptionMask And 1) <> 0)
            MoreThanTwoColumnsFlag = ((OptionMask And 8) <> 0)
            MultiSelectFlag = ((OptionMask And 128) <> 0)

            ' Grid setup must come before LoadData, which relies on NCol, IntegerColumnFlag and
            ' GridDataTable built here.
            MeGridInit()

            XtraGridFindPanelSetDelay(GridControl1, 100)
            ToolbarInitialize()

            If (OptionMask And 1024) <> 0 Then
                cmdOK.Visible = False
                cmdCancel.Text = "Close"
                ButtonSetPictureFromImageList(cmdCancel, ImageList1, LIL.CLOSE, 0, 0)
            End If

            If (OptionMask And 4) <> 0 Then
                cmdCancel.Text = "Close"
                ButtonSetPictureFromImageList(cmdCancel, ImageList1, LIL.CLOSE, 0, 0)
            End If

            If (OptionMask And 4096) <> 0 Then
                cmdOK.Text = "Delete"
                ButtonSetPictureFromImageList(cmdOK, ImageList1, LIL.DELETE, 0, 0)
            End If

            ' Download takes precedence: when both 8192 and 16384 are set, the OK button reads
            ' "Download".
            If (OptionMask And 8192) <> 0 Then
                cmdOK.Text = "Download"
                cmdOK.Width += 20
                cmdOK.Font = FontChangeBold(cmdOK.Font, True)
                ButtonSetPictureFromImageList(cmdOK, ImageList1, LIL.DOWNLOAD, 0, 0)
            ElseIf (OptionMask And 16384) <> 0 Then
                cmdOK.Text = "Update"
                cmdOK.Width += 20
                cmdOK.Font = FontChangeBold(cmdOK.Font, True)
                ButtonSetPictureFromImageList(cmdOK, ImageList1, LIL.DOWNLOAD, 0, 0)
            End If

            cmdSelectAll.Visible = ((OptionMask And 32) <> 0)
            ButtonSetPictureFromImageList(cmdSelectAll, ImageList1, LIL.SELECT_ALL, 0, 0)

            HandlerAddCloseFormOnEscapeOrControlQ(Me)

            If CaptionIconId = MyMsgBox2X.MMB2.CUSTOM Then
                FormSetIconFromImageList(Me, Me.CustomImageList, CustomIconId, 1)
            Else
                ImageListForMsgBoxInitialize()
                FormSetIconFromImageList(Me, ImageListForMsgBox, CaptionIconId, 1)
            End If

            If (OkCaption.Length > 0) Then
                cmdOK.Text = OkCaption
                cmdOK.Width = FontGetTextWidth(cmdOK.Font, OkCaption) + 32
            End If

            If (OkWidth > 0) Then
                cmdOK.Width = OkWidth
            End If

            MousePush(Me, True)
            LoadData()
            MousePop(Me)

            DialogSizeRestore(Me, MIN_WIDTH, DEFAULT_WIDTH, MIN_HEIGHT, DEFAULT_HEIGHT)
        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try
    End Sub

    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DialogSizeSave(Me)
        ' Releases the caller's collection; SelectedItem and SelectedFlag stay readable after the
        ' close.
        LocalCollection = Nothing
    End Sub

    Private Sub Me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return
                ' Enter in the find panel is left to the grid's search; anywhere else it acts as
                ' OK.
                If XtraGridFindPanelHasFocus(Me, GridControl1) Then
                    'Do nothing
                Else
                    eventArgs.Handled = True
                    Me.MeOk()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds SelectedItem from the grid. In single-select mode it reads the focused row: ID 5 with
    ''' text "Apple" gives "5:Apple" in ID-and-text mode, "Apple" otherwise, and "5" with
    ''' OptionMask2 bit 8. In multi-select mode items are joined with tabs, or with commas when IDs
    ''' are returned. LoadData parses the tab form back, so a result can be passed in again as
    ''' SelectedItem.
    ''' </summary>
    Private Sub MeOk()
        Try
            If XtraGridNothingIsSelected(GridControl1) Then
                MyMsgBox2NoReturn("Nothing selected.", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                Exit Sub
            End If

            Dim Sb As New System.Text.StringBuilder()
            Dim ReturnID As Boolean = ((OptionMask2 And 8) <> 0)

            If MultiSelectFlag Then
                Dim Select_Renamed() As Integer = XtraGridGetSelectedArrayUniqueId(GridControl1, FIELDNAME_ID)
                Dim NSelected As Integer = Select_Renamed.Length - 1
                Dim J As Integer
                For J = 0 To NSelected - 1
                    If ReturnID Then
                        If J > 0 Then Sb.Append(",")
                        Sb.Append(XtraGridGetCellValueIntegerFromNthSelectedRow(GridControl1, J, FIELDNAME_ID))
                    Else
                        If J > 0 Then Sb.Append(vbTab)
                        If FormatIsIdAndTextFlag Then Sb.Append(XtraGridGetCellValueIntegerFromNthSelectedRow(GridControl1, J, FIELDNAME_ID) & ":")
                        Sb.Append(XtraGridGetCellValueStringFromNthSelectedRow(GridControl1, J, FIELDNAME_TEXT))
                    End If
                Next J
            Else
                If ReturnID Then
                    Sb.Append(XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_ID, 0))
                Else
                    If FormatIsIdAndTextFlag Then Sb.Append(XtraGridGetCellValueIntegerFromFocusedRow(GridControl1, FIELDNAME_ID, 0) & ":")
                    Sb.Append(XtraGridGetCellValueStringFromFocusedRow(GridControl1, FIELDNAME_TEXT))
                End If
            End If

            SelectedItem = Sb.ToString()
            SelectedFlag = True
            Me.Close()
        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try
    End Sub

    Private Sub Me_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        MeResize()
    End Sub

    ''' <summary>
    ''' Lays out the toolbar, the grid, the buttons and the two labels from the client size, which
    ''' GetScaleWidthHeight keeps at or above the minimum width and height.
    ''' </summary>
    Private Sub MeResize()
        Dim X As Integer
        Dim Wid As Integer
        Dim Hgt As Integer
        Dim GridTop As Integer
        Dim GridHeight As Integer
        Dim GridWidth As Integer
        Dim Ytop As Integer
        Dim LabelX As Integer

        Try
            GetScaleWidthHeight(Me, Wid, MIN_WIDTH, Hgt, MIN_HEIGHT)
            ToolbarMove(Toolbar1, 8, 0, -1)

            GridTop = Toolbar1.Top + Toolbar1.Height + 4
            X = 8
            GridWidth = Wid - 16

            ' The grid fills the space between the toolbar and the buttons. With a client height
            ' of 495, GridTop 29 and buttons 31 high, the grid is 419 high and the buttons sit at
            ' 456.
            GridHeight = Hgt - GridTop - cmdCancel.Height - 16
            GridControl1.SetBounds(X, GridTop, GridWidth, GridHeight)

            Ytop = GridTop + GridHeight + 8
            cmdOK.Top = Ytop
            cmdCancel.Top = Ytop
            cmdSelectAll.Top = Ytop
            ' Lines up Select All, OK and Cancel against the right edge, 8 pixels in.
            ButtonConsistentSpacing(True, Me.ClientRectangle.Width - 8, cmdSelectAll, cmdOK, cmdCancel, Nothing)

            With lblNRec
                ' The row-count label sits right-aligned just above the grid's top-right corner, 8
                ' pixels in and 4 above the grid.
                LabelX = X + GridWidth - .Width - 8
                Ytop = GridTop - .Height - 4
            End With
            LabelMove(lblNRec, LabelX, Ytop, -1)

            ' The selection-count label sits at the left, 4 pixels below the grid, in the band
            ' occupied by the buttons.
            LabelMove(lblNSelected, X, GridTop + GridHeight + 4, -1)

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try
    End Sub

    Private Sub ToolbarInitialize()
        Try
            ' TbAdd fills TB with each added item's identifier; the click handler matches item
            ' tags against these values.
            ToolbarRoutX.TbInit(Toolbar1, ImageList1, TB)

            ToolbarRoutX.TbAdd(Toolbar1, TB(IM.FONT), LIL.FONT, "Font size")
            ToolbarRoutX.TbSep(Toolbar1)

            ToolbarRoutX.TbAdd(Toolbar1, TB(IM.EXPORT), LIL.EXPORT, "Export")

            ' The Customize button is added only when OptionMask2 bit 1 is set.
            If ((OptionMask2 And 1) <> 0) Then
                ToolbarRoutX.TbSep(Toolbar1)
                ToolbarRoutX.TbAdd(Toolbar1, TB(IM.CUSTOMIZE), LIL.CUSTOMIZE, "Grid Customize")
            End If

            ToolbarRoutX.TbMinimizeWidth(Toolbar1, False)

        Catch Excep As Exception
            ExceptionMessage(Excep, "")
        End Try
    End Sub

    Private Sub MeFont()
        XtraGridFontsizeSelect(Me, GridControl1)
        ' Saves the chosen size; MeGridInit reads it back, defaulting to the grid's current size,
        ' the next time the dialog opens.
        RegistryWriteSingle(REG_FONT_SIZE, XtraGridFontSizeGet(GridControl1))
    End Sub

    Private Sub MeExport()
        XtraGridExport2(GridControl1, "Grid Data", "")
    End Sub

    ''' <summary>
    ''' Sets the column layout. By default there are two columns, ID and text. In ID-and-text mode
    ''' ColumnTitle may hold colon-separated captions: "Id:Name:&lt;R&gt;Size" gives NCol 3 with
    ''' captions Id, Name and Size, and the "&lt;R&gt;" prefix marks column 2 for the extra 128
    ''' column flag. Each data column then stays an integer column only if every collection item's
    ''' token in that column is decimal-numeric.
    ''' </summary>
    Private Sub MeGridInit()
        Try
            NCol = 2
            ReDim ColumnCaption(NCol)
            ReDim IntegerColumnFlag(NCol)
            Dim RColFlag(NCol) As Boolean
            ColumnCaption(0) = FIELDNAME_ID
            IntegerColumnFlag(0) = True
            RColFlag(0) = True
            ColumnCaption(1) = ColumnTitle
            IntegerColumnFlag(1) = False
            RColFlag(1) = False
            Dim IdColumnWidth As Integer
            Dim I As Integer
            If FormatIsIdAndTextFlag = False Then
                IdColumnWidth = 0
            Else
                ' The ID column is 36 wide in ID-and-text mode unless OptionMask bit 64 hides it
                ' with width 0; in plain mode it is always hidden.
                If ((OptionMask And 64) <> 0) Then
                    IdColumnWidth = 0
                Else
                    IdColumnWidth = 36
                End If
                Dim IColon As Integer = 0
                For I = 0 To ColumnTitle.Length - 1
                    If ColumnTitle.Chars(I) = ":" Then IColon += 1
                Next I
                If IColon >= 1 Then
                    If IColon > 1 Then
                        ' More than one colon in the title without OptionMask bit 8 only warns,
                        ' and setup continues with the larger column count.
                        If MoreThanTwoColumnsFlag = False Then MyMsgBox2NoReturn("CollectionSelectItem.MeGridInit, &O10 not set!", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                    End If
                    NCol = IColon + 1
                    ReDim ColumnCaption(NCol)
                    ReDim IntegerColumnFlag(NCol)
                    ReDim RColFlag(NCol)
                    Dim AToken() As String = ColumnTitle.Split(":"c)
                    If AToken.Length <> NCol Then MyMsgBox2NoReturn("CollectionSelectItem.MeGridInit, token count mismatch", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                    For I = 0 To NCol - 1
                        ColumnCaption(I) = AToken(I)
                        If I > 0 Then IntegerColumnFlag(I) = False
                        If ColumnCaption(I).StartsWith("<R>") Then
                            ColumnCaption(I) = ColumnCaption(I).Substring(3)
                            RColFlag(I) = True
                        End If
                    Next I
                End If
            End If
            ' Every data column starts as an integer column and is demoted on the first
            ' non-numeric value. With items "3:12:ab" and "4:x:5", column 1 is demoted by "x" and
            ' column 2 by "ab".
            If FormatIsIdAndTextFlag Then
                For I = 1 To NCol - 1
                    IntegerColumnFlag(I) = True
                Next I
                For I = 1 To LocalCollection.Count
                    Dim Text As String
                    Text = LocalCollection(I).ToString()
                    Dim Colon As Integer = InStr(Text, ":")
                    ' An item with no colon, or with one in the first position, has no leading ID,
                    ' so its whole text is checked against column 1 only.
                    If Colon <= 1 Then
                        If IntegerColumnFlag(1) Then
                            If StrIsDecimalNumeric(Text, 0) = False Then IntegerColumnFlag(1) = False
                        End If
                    Else
                        Dim Tok() As String = Text.Split(":"c)
                        Dim NTok As Integer = Tok.Length - 1
                        If NTok > NCol Then NTok = NCol
                        For J As Integer = 1 To NTok
                            If IntegerColumnFlag(J) Then
                                Text = Tok(J)
                                If StrIsDecimalNumeric(Text, 0) = False Then IntegerColumnFlag(J) = False
                            End If
                        Next J
                    End If
                Next I
            End If

            With MeGridInfo
                .ColumnAdd(FIELDNAME_ID, IdColumnWidth, GIF_NONE, "", 129, ColumnCaption(0))
                .ColumnAdd(FIELDNAME_TEXT, 200, GIF_NONE, "", 2, ColumnCaption(1))
                ' Columns after Text are named Extra2, Extra3 and so on; LoadData fills them under
                ' the same names.
                For I = 2 To NCol - 1
                    Dim MyColFlag As Short
                    If IntegerColumnFlag(I) Then
                        MyColFlag = 129
                    Else
                        MyColFlag = 2
                    End If
                    If RColFlag(I) Then MyColFlag = MyColFlag Or 128
                    .ColumnAdd(FIELDNAME_EXTRA & I, 200, GIF_NONE, "", MyColFlag, ColumnCaption(I))
                Next I
            End With
            ' Grid view flags: multi-select adds 2 and single-select adds 4096 to the base value;
            ' OptionMask bit 2 clear adds 1 to the second flag set; OptionMask2 bit 2 removes bit
            ' 1.
            Dim FlagFlag As Short = 2
            Dim Flag As Short = 1601
            If MultiSelectFlag Then
                Flag = Flag Or 2
            Else
                Flag = Flag Or 4096
            End If
            If (OptionMask And 2) = 0 Then FlagFlag = FlagFlag Or 1
            If (OptionMask2 And 2) <> 0 Then Flag = Flag And Not 1
            XtraGridRout1X.XtraGridInitGridView(GridControl1, "", Flag, FlagFlag)

            ' The table is keyed on the ID column, which the selection helpers later use as the
            ' unique row ID.
            GridDataTable = XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, EmptyImageList, FIELDNAME_ID)

            If (OptionMask And 512) <> 0 Then
                XtraGridSortByColumn(GridControl1, FIELDNAME_ID, XtraGridSort.Ascending, True)
            Else
                XtraGridSortByColumn(GridControl1, FIELDNAME_TEXT, XtraGridSort.Ascending, True)
            End If
            XtraGridFontSizePut(GridControl1, RegistryReadSingle(REG_FONT_SIZE, XtraGridFontSizeGet(GridControl1)))
        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills GridDataTable with one row per collection item, numbering items from 1. In plain mode
    ''' the ID is the item's position. In ID-and-text mode the text before the first colon is parsed
    ''' as the ID, and the following tokens fill the Text and Extra columns. It then restores the
    ''' selection described by SelectedItem and updates the row count.
    ''' </summary>
    Private Sub LoadData()
        Dim CurText As String = String.Empty
        Dim Tok(NCol) As String

        Dim Row As DataRow
        Dim PassedId As Integer
        Dim ColonPos1 As Integer
        Dim NTok As Integer

        MousePush(Me, True)
        Try
            LoadDataIpFlag = True

            Dim XmlTranslate As Boolean = ((OptionMask2 And 4) <> 0)
            XtraGridPopulateBefore(GridControl1, GridDataTable)
            Dim SelectedRowId As Integer = -1
            With GridControl1
                Dim COL_ID As Integer

                For COL_ID = 1 To LocalCollection.Count
                    Dim k As Integer
                    If FormatIsIdAndTextFlag = False Then
                        PassedId = COL_ID
                        Tok(1) = LocalCollection(COL_ID).ToString()
                    Else
                        CurText = LocalCollection(COL_ID).ToString()
                        ColonPos1 = InStr(CurText, ":")
                        If ColonPos1 <= 1 Then
                            ' An item without a leading ID gets the negative of its position: the
                            ' third item "abc" gets ID -3. The multi-select restore below uses the
                            ' same -J rule.
                            PassedId = -COL_ID
                            Tok(1) = CurText
                            For k = 2 To NCol - 1
                                Tok(k) = String.Empty
                            Next k
                        Else
                            Dim Tok2() As String = CurText.Split(":"c)
                            PassedId = NetMisc.ValInt32(CurText.Substring(0, ColonPos1 - 1))
                            NTok = Tok2.Length - 1
                            ' Surplus tokens are dropped, and a warning is shown only when running
                            ' in the IDE.
                            If NTok > NCol Then
                                If InIDE() Then
                                    Dim Msg As String = "NTok (" & NTok & ") exceeds NCol (" & NCol & ")" & ControlChars.NewLine & ControlChars.NewLine & "CurText  =  '" & CurText & "'"
                                    MyMsgBox2NoReturn(Msg, MsgBoxStyle.Exclamation, "frmCollectionSelectItem.LoadData", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                                End If
                                NTok = NCol
                            End If
                            For k = 1 To NTok
                                If XmlTranslate Then
                                    ' Fields are split on ":", so a colon inside a field is
                                    ' encoded as "<colon>" and restored here when OptionMask2 bit
                                    ' 4 is set.
                                    Tok(k) = Tok2(k).Replace("<colon>", ":")
                                Else
                                    Tok(k) = Tok2(k)
                                End If
                            Next k
                            ' Blanks the columns the item doesn't supply: "7:Pear" with NCol 3
                            ' gives Tok2 length 2, Text "Pear" and an empty Extra2. Without this,
                            ' Extra2 would keep the previous item's value.
                            For k = Tok2.Length To NCol - 1
                                Tok(k) = String.Empty
                            Next k
                        End If
                    End If

                    With GridDataTable
                        Row = .NewRow()
                        Row.Item(FIELDNAME_ID) = PassedId
                        ' Columns found numeric in MeGridInit store integers, so they sort
                        ' numerically.
                        If IntegerColumnFlag(1) Then
                            Row.Item(FIELDNAME_TEXT) = NetMisc.ValInt32(Tok(1))
                        Else
                            Row.Item(FIELDNAME_TEXT) = Tok(1)
                        End If
                        If (NCol > 2) Then
                            For k = 2 To NCol - 1
                                If IntegerColumnFlag(k) Then
                                    Row.Item(FIELDNAME_EXTRA & k) = NetMisc.ValInt32(Tok(k))
                                Else
                                    Row.Item(FIELDNAME_EXTRA & k) = Tok(k)
                                End If
                            Next k
                        End If
                        .Rows.Add(Row)
                    End With
                    ' The preselection matches either the whole item or its text column; when
                    ' several items match, the last one wins.
                    If SelectedItem.Equals(LocalCollection(COL_ID).ToString()) Then
                        SelectedRowId = PassedId
                    ElseIf SelectedItem.Equals(Tok(1)) Then
                        SelectedRowId = PassedId
                    End If
                Next COL_ID
            End With
            XtraGridPopulateAfter(GridControl1, GridDataTable)

            If (OptionMask And 16) <> 0 Then XtraGridApplyBestFitAllColumns(GridControl1)
            If MultiSelectFlag = False Then
                XtraGridSelectByUniqueId(GridControl1, SelectedRowId, 3)
            Else
                ' Parses the tab-separated format MeOk writes. Entries with a leading "ID:" use
                ' that ID, and the others are looked up in the collection. Slots are filled from
                ' index 1, and entries that match nothing leave 0.
                Dim ATok() As String = Split(SelectedItem, vbTab)
                Dim MSelectedRow(ATok.Length) As Integer
                ' A non-numeric ID stops the parse quietly; the entries already parsed are still
                ' selected.
                Try
                    For I As Integer = 0 To ATok.Length - 1
                        Dim AnItem As String = ATok(I)
                        ColonPos1 = InStr(AnItem, ":")
                        If FormatIsIdAndTextFlag AndAlso ColonPos1 > 1 Then
                            AnItem = AnItem.Substring(0, ColonPos1 - 1)
                            MSelectedRow(I + 1) = Convert.ToInt32(AnItem)
                        Else
                            ' An entry without an ID maps to the ID of the row whose collection
                            ' item matches it.
                            For J As Integer = 1 To LocalCollection.Count
                                If AnItem.Equals(LocalCollection(J).ToString()) Then
                                    If FormatIsIdAndTextFlag Then MSelectedRow(I + 1) = -J Else MSelectedRow(I + 1) = J
                                    Exit For
                                End If
                            Next J
                        End If
                    Next I
                Catch excep As Exception
                End Try
                XtraGridSelectByArrayUniqueId(GridControl1, MSelectedRow, 1, 1, -1)
            End If
            XtraGridSelectedRowMakeVisible(GridControl1)

            NItemsInCollection = LocalCollection.Count
            UpdateNRec()
            ' The loading flag is cleared before AfterNavigate so the button states reflect the
            ' final selection.
            LoadDataIpFlag = False
            AfterNavigate()

        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try
        MousePop(Me)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.MeOk()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub Toolbar1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        ' Static guard against a second toolbar click being handled while the first one's dialog
        ' is still open.
        Static InProgress As Boolean = False

        If InProgress Then Exit Sub
        InProgress = True

        ' Item tags are parsed with Val and compared with the identifiers TbAdd stored in TB.
        Dim Button As Double = Val(e.ClickedItem.Tag)
        Select Case Button
            Case Me.TB(IM.FONT) : MeFont()
            Case Me.TB(IM.EXPORT) : MeExport()
            Case Me.TB(IM.CUSTOMIZE) : MeCustomize()
        End Select
        InProgress = False
    End Sub

    Private Sub GridControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridControl1.DoubleClick
        ' OK runs only when the helper accepts the double-click.
        If XtraGridDoubleClickOkay(GridControl1) Then Me.MeOk()
    End Sub

    Private Sub GridView1_ColumnFilterChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.ColumnFilterChanged
        Dim FindPanelText As String = XtraGridFindPanelTextGet(GridControl1)
        ' After find-panel filtering, selects the row whose Text equals the search text and
        ' refreshes the "out of" count.
        XtraGridSelectByFieldAndValue(GridControl1, FIELDNAME_TEXT, FindPanelText, 2)
        UpdateNRec()
    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_RowCountChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridView1.RowCountChanged
        AfterNavigate()
    End Sub

    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        AfterNavigate()
        Dim NSel As Integer = XtraGridSelectedCount(GridControl1)
        ' The count appears only in multi-select mode and only while something is selected.
        If NSel <= 0 Or Not MultiSelectFlag Then
            lblNSelected.Text = ""
        Else
            lblNSelected.Text = " " & Plural(NSel, "item", 0) & " selected"
        End If
    End Sub

    ''' <summary>
    ''' OK is enabled while at least one row is selected, and Select All only while some visible row
    ''' is still unselected.
    ''' </summary>
    Private Sub AfterNavigate()
        If LoadDataIpFlag Then Exit Sub
        Try
            cmdOK.Enabled = (XtraGridSelectedCount(GridControl1) > 0)
            cmdSelectAll.Enabled = (XtraGridDataRowCount(GridControl1) <> XtraGridSelectedCount(GridControl1))
        Catch excep As Exception
            ExceptionMessage(excep, "")
        End Try
    End Sub

    Private Sub UpdateNRec()
        Try
            Dim NVisible As Integer = XtraGridDataRowCount(GridControl1)
            ' With a filter active, 40 visible rows of 120 read as "40 out of " followed by the
            ' pluralized total; otherwise only the total is shown.
            If NVisible = NItemsInCollection Then
                lblNRec.Text = Plural(NItemsInCollection, "row", 513)
            Else
                lblNRec.Text = NVisible.ToString() & " out of " & Plural(NItemsInCollection, "row", 513)
            End If
        Catch Excep As Exception
            ExceptionMessage(Excep, "")
        End Try
    End Sub

    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        XtraGridSelectAll(GridControl1)
    End Sub

    Private Sub MeCustomize()
        ' Lets the user adjust the grid columns described by MeGridInfo, using the form caption as
        ' the title.
        XtraGridCustomize(GridControl1, MeGridInfo, Me.Text, "")
    End Sub
End Class
End Namespace
