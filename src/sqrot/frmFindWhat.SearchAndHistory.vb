' A find dialog: the caller sets the public fields (caption, option bits, initial text, history
' name and size, match case), shows the form, and reads StrToFind, MatchCaseFlag and
' FindWhatResult after it closes. Load configures the controls from those fields and restores the
' search history from the registry into the combo box. Find Next and Find Previous copy the combo
' text out, add it to the history, set the result and close. FormClosed writes the history and the
' form width back to the registry, and the toolbar removes, re-sorts or clears combo entries.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace sqrot
Friend Class frmFindWhat
    Inherits System.Windows.Forms.Form
    Public FormCaption As String = String.Empty
    ''' <summary>
    ''' Bit 0 shows Find Previous, bit 1 shows the match-case box and its F5 label, and bit 2
    ''' renames Find Next to OK; for example 5 gives Find Previous plus an OK button with no
    ''' match-case option.
    ''' </summary>
    Public OptionMask As Short = 0
    Public StrToFind As String = String.Empty
    Public HistoryListName As String = String.Empty
    ''' <summary>
    ''' History is used only when this is above zero and HistoryListName is non-empty.
    ''' </summary>
    Public HistoryListSize As Integer = 0
    Public MatchCaseFlag As Boolean = False
    ''' <summary>
    ''' Load resets this to CANCEL, and only MeFindNext and MeFindPrevious change it, so closing any
    ''' other way reports CANCEL.
    ''' </summary>
    Public FindWhatResult As FindWhatX.EnumFindWhatResult = FindWhatX.EnumFindWhatResult.CANCEL
    Private Const REG_SAVE_WIDTH As String = "FindWhatWidth"

    Private Const MIN_WIDTH As Integer = 450
    Private Const MAX_WIDTH As Integer = 1200
    Private Const DEFAULT_WIDTH As Integer = 500

    Private Enum LIL
        REMOVE = 0
        SORT = 1
        CLEAR = 2
    End Enum

    ''' <summary>
    ''' IM mirrors LIL, and dimension is one past CLEAR, so TB has slots 0 through 3 and is indexed
    ''' by IM.
    ''' </summary>
    Private Enum IM
        REMOVE = LIL.REMOVE
        SORT = LIL.SORT
        CLEAR = LIL.CLEAR
        dimension
    End Enum
    ''' <summary>
    ''' True until the first Activated event; MeResize does nothing while it is set, so layout waits
    ''' for the first activation.
    ''' </summary>
    Private ThisFormFtt As Boolean = True
    Private UseHistoryListFlag As Boolean = False
    Private SearchStrHistory As clsHistory
    ''' <summary>
    ''' Handed to TbInit and TbAdd; its entries are later compared with each clicked toolbar item's
    ''' Tag.
    ''' </summary>
    Private TB(IM.dimension) As Integer
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Leaves FindWhatResult at CANCEL.
        Me.Close()
    End Sub

    Private Sub MeClear()
        ' Empties only the text; the history entries stay.
        comboSearchStr.Text = String.Empty
        SetFocusTo(comboSearchStr)
    End Sub

    Private Sub cmdFindNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindNext.Click
        MeFindNext()
    End Sub

    Private Sub cmdFindPrevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindPrevious.Click
        MeFindPrevious()
    End Sub

    Private Sub MeFindNext()
        Try
            ' StrToFind keeps the untrimmed text, while HistoryListAdd stores the trimmed text.
            StrToFind = comboSearchStr.Text

            HistoryListAdd()
            FindWhatResult = FindWhatX.EnumFindWhatResult.NEXT
            MatchCaseFlag = CheckBoxRoutX.CheckBoxIsChecked(Me.chkMatchCase)
            Me.Close()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeFindPrevious()
        Try
            StrToFind = comboSearchStr.Text

            HistoryListAdd()

            FindWhatResult = FindWhatX.EnumFindWhatResult.PREVIOUS
            MatchCaseFlag = CheckBoxRoutX.CheckBoxIsChecked(Me.chkMatchCase)
            Me.Close()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If ThisFormFtt Then
            ' Cleared before MeResize so that its first-time guard lets the layout run.
            ThisFormFtt = False

            FormResizeWidthOnly(Me, MIN_WIDTH, MAX_WIDTH)
            MeResize()
            Misc.SetFocusTo(comboSearchStr)

        End If
    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Enter acts only when the text is not blank, which MeUpdateButtons keeps in step
                ' with the Enabled state.
                If Me.cmdFindNext.Enabled = True Then
                    e.Handled = True
                    MeFindNext()
                End If
            Case System.Windows.Forms.Keys.F5
                e.Handled = True
                Call CheckBoxRoutX.CheckBoxToggleValue(Me.chkMatchCase)
        End Select
    End Sub
    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim bOptionMatchCase As Boolean

        ThisFormFtt = True
        Me.FindWhatResult = FindWhatX.EnumFindWhatResult.CANCEL

        Try
            cmdFindPrevious.Visible = (OptionMask And 1) <> 0      'display Find Previous button only if bit 0 of OptionMask is on
            Me.Text = FormCaption
            comboSearchStr.Text = String.Empty
            BlueOrBlackX.BlueOrBlackInitCheckBox(chkMatchCase, 1)

            'display "F5"=[MatchCase] only if bit 1 of OptionMask is on
            bOptionMatchCase = (OptionMask And 2) <> 0
            lblF5.Visible = bOptionMatchCase
            chkMatchCase.Visible = bOptionMatchCase
            CheckBoxRoutX.CheckBoxSetValue(chkMatchCase, MatchCaseFlag)

            If (OptionMask And 4) <> 0 Then
                cmdFindNext.Text = "OK"         'this button gets a new caption
                cmdFindNext.Image = Nothing     'remove ">" image
                ToolTip1.SetToolTip(cmdFindNext, "")
                ToolTip1.SetToolTip(cmdCancel, "")
            End If

            ' Both a size and a registry name are required; otherwise SearchStrHistory stays
            ' Nothing.
            UseHistoryListFlag = HistoryListSize > 0 AndAlso _
                                 HistoryListName.Length > 0

            'restore most-recently-used (MRU) list from registry
            If UseHistoryListFlag Then
                SearchStrHistory = New clsHistory
                With SearchStrHistory
                    .MaxHistory = HistoryListSize
                    .RegistryKey = HistoryListName
                    .RegistryRead("")
                    .ComboBoxRefresh(comboSearchStr, 0)
                End With
            End If

            ' With no initial string the combo is set from the history by MRU order with value 0;
            ' a caller-supplied string is shown as given.
            If String.IsNullOrEmpty(StrToFind) Then
                StrToFind = String.Empty
                ComboBoxRoutX.ComboBoxSetListIndexByItemData(comboSearchStr, _
                                ComboBoxRoutX.EnumSortIndex.MRU, 0, ComboBoxRoutX.EnumComboBoxFoundFlag.MODIFY_INTERNAL_TEXT)
            Else
                comboSearchStr.Text = StrToFind
            End If

            ToolbarInitialize()

            SelectAllOnEnterComboBox(comboSearchStr)

            CloseFormOnEscapeOrControlQxxx.HandlerAddCloseFormOnEscapeOrControlQ(Me)
            ' Restored last, after the controls are set up, clamped between MIN_WIDTH and
            ' MAX_WIDTH with DEFAULT_WIDTH as fallback.
            RegistryX.RegistryRestoreWidth(Me, REG_SAVE_WIDTH, MIN_WIDTH, MAX_WIDTH, DEFAULT_WIDTH)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Private Sub comboSearchStr_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboSearchStr.TextChanged
        MeUpdateButtons()
    End Sub

    Private Sub comboSearchStr_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboSearchStr.SelectedIndexChanged
        MeUpdateButtons()
    End Sub

    Private Sub MeUpdateButtons()
        Try
            ' Trimming makes whitespace-only text count as empty: "  " gives length 0 and disables
            ' all three actions.
            Dim bEnabled As Boolean = comboSearchStr.Text.Trim.Length > 0
            Me.cmdFindPrevious.Enabled = bEnabled
            cmdFindNext.Enabled = bEnabled
            ' The Clear toolbar button is disabled as well when there is no text to clear.
            TbButtonEnable(Toolbar1, TB(IM.CLEAR), bEnabled)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try

            'save most-recently-used (MRU) list into registry
            If UseHistoryListFlag Then
                ' Kept in its own Try so that a failed history save never stops the width being
                ' saved below.
                Try
                    SearchStrHistory.RegistryWrite()
                    SearchStrHistory = Nothing
                Catch ex As Exception
                    'simply ignore exceptions if history save fails
                End Try
            End If

            ' Read back by RegistryRestoreWidth on the next Load.
            RegistryWriteInt32(REG_SAVE_WIDTH, Me.Width)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub HistoryListAdd()
        Dim strSearchStr As String
        Try
            If UseHistoryListFlag Then
                ' Trimmed text is stored, so "abc " and "abc" give the same history entry.
                strSearchStr = comboSearchStr.Text.Trim
                SearchStrHistory.Add(strSearchStr, "", "")
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub comboSearchStr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboSearchStr.KeyDown
        ' 13 is the Enter key code; marking it handled keeps the combo from processing Enter
        ' itself.
        If e.KeyCode = 13 Then
            e.Handled = True
            If Me.cmdFindNext.Enabled Then
                MeFindNext()
            End If
        End If

    End Sub


    Private Sub MeRemove()
        Try
            If SearchStrHistory IsNot Nothing Then
                With SearchStrHistory
                    ' Deletes the history entry matching the current text, then rebuilds the combo
                    ' items from what remains.
                    .DeleteByItemText(comboSearchStr.Text, True)
                    Call .ComboBoxRefresh(comboSearchStr, 0)
                End With
            End If
            SetFocusTo(comboSearchStr)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub MeSort()
        Try
            Dim sSaveText As String = comboSearchStr.Text
            ' Toggles alphabetical sorting; turning it off reloads the items from history to
            ' restore MRU order.
            comboSearchStr.Sorted = Not comboSearchStr.Sorted
            If Not comboSearchStr.Sorted AndAlso SearchStrHistory IsNot Nothing Then
                Call SearchStrHistory.ComboBoxRefresh(comboSearchStr, 0)
            End If
            ' The saved text is put back because changing Sorted and refreshing the items can
            ' change the displayed text.
            comboSearchStr.Text = sSaveText
            SetFocusTo(comboSearchStr)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        MeResize()

    End Sub

    Private Sub MeResize()
        If ThisFormFtt Then Exit Sub
        ' Static guard against re-entry, since resizing child controls can raise Resize again.
        Static bInProgress As Boolean = False
        If bInProgress Then Exit Sub
        bInProgress = True
        Try
            Dim fScaleWidth As Single, fScaleHeight As Single
            Call DpiRout.DpiGetScaleFactorsByForm(Me, fScaleWidth, fScaleHeight)
            Dim nDistance As Integer = Convert.ToInt32(8 * fScaleWidth)

            'move toolbar
            Dim yToolbar As Integer
            Dim xToolbar As Integer
            ' yToolbar is used below as the width from which the toolbar's x position is computed.
            Call GetScaleWidthHeight(Me, yToolbar, 430, xToolbar, Convert.ToInt32(120 * fScaleHeight))
            Dim yTop As Integer = 8
            xToolbar = yToolbar - (nDistance * 2) - Toolbar1.Width
            CenterRout.ToolbarMove(Toolbar1, xToolbar, yTop, -1)

            Dim nWidth As Integer = xToolbar - nDistance - comboSearchStr.Left
            comboSearchStr.Width = nWidth

            Dim nTop As Integer = Convert.ToInt32(44 * fScaleHeight)
            cmdCancel.Top = nTop
            cmdFindNext.Top = nTop
            cmdFindPrevious.Top = nTop
            ' The three buttons share one top and are spaced across the client width less a
            ' 16-pixel margin.
            CenterRout.ButtonConsistentSpacing(True, Me.ClientRectangle.Width - 16, cmdFindPrevious, cmdFindNext, cmdCancel, Nothing)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        ' Reset outside the Try, because the Catch swallows exceptions and a stuck flag would
        ' block every later resize.
        bInProgress = False
    End Sub

    Private Sub ToolbarInitialize()
        Try
            TbInit(Toolbar1, LocalImageList, TB)
            TbAdd(Toolbar1, TB(IM.REMOVE), LIL.REMOVE, "Remove item from list")
            TbAdd(Toolbar1, TB(IM.SORT), LIL.SORT, "Toggle sort  (alphanumeric vs most-recently-used)")
            TbAdd(Toolbar1, TB(IM.CLEAR), LIL.CLEAR, "Clear list")
            TbMinimizeWidth(Toolbar1, False)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Toolbar1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        ' Static guard so that a click arriving while one is still being handled is ignored.
        Static InProcFlag As Boolean = False
        If InProcFlag Then Exit Sub
        InProcFlag = True
        Dim ix As Double
        ' Val turns the Tag into a Double, which is compared with the integer ids in TB.
        ix = Val(e.ClickedItem.Tag)

        Select Case ix
            Case TB(IM.REMOVE)
                MeRemove()
            Case TB(IM.SORT)
                MeSort()
            Case TB(IM.CLEAR)
                MeClear()
        End Select

        InProcFlag = False
    End Sub
End Class
End Namespace
