' Modal dialog used by GetAppDataFolder. The caller sets ProgramName, FolderPathname,
' DefaultFolder and AdditionalHeader, calls ShowDialog, then reads FolderPathname and CancelFlag.
' The combo box is filled from a clsHistory list of up to six recent folders kept in the registry,
' and the toolbar can browse, remove, re-sort or clear it. OK tidies the typed path, creates the
' default folder if needed, requires the folder to exist, adds it to the history and clears
' CancelFlag. Every other way of closing leaves CancelFlag True. The form's width is saved and
' restored through the registry.
Namespace sqrot
Friend Class frmAppFolder
    'Input parameters, and output text
    Public ProgramName As String = ""
    Public FolderPathname As String = ""
    Public DefaultFolder As String = ""
    ''' <summary>
    ''' Starts True and is set False only in MeOk, so Cancel, Escape or Ctrl+Q all report a
    ''' cancellation.
    ''' </summary>
    Public CancelFlag As Boolean = True
    Public AdditionalHeader As String = ""

    Const REG_HISTORY_LIST As String = "AppDataFolderHistoryList"
    Const REG_WIDTH As String = "AppDataFolderFormWidth"
    Const MIN_WIDTH As Integer = 400
    Const MAX_WIDTH As Integer = 3000
    Const DEFAULT_WIDTH As Integer = 570

    Const HISTORY_LIST_SIZE As Integer = 6

    '---- Local bitmap subscripts
    Private Enum IM
        BROWSE
        REMOVE
        SORT
        CLEAR
        ''' <summary>
        ''' dimension equals 4, so TB has indexes 0 to 4. Only the first four hold toolbar button
        ''' ids.
        ''' </summary>
        dimension 'This one remins last and equals the number of elements in a zero-based array
    End Enum

    Private ThisFormFtt As Boolean = True
    Private FolderHistory As clsHistory
    'Toolbar buttons
    Private TB(IM.dimension) As Integer
    ''' <summary>
    ''' Indexes into LocalImageList. The first four match IM, and FOLDER_OPEN (4) supplies the
    ''' open-folder button's picture.
    ''' </summary>
    Private Enum LIL
        BROWSE
        REMOVE
        SORT
        CLEAR
        FOLDER_OPEN
    End Enum

    Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on the first activation only, so the layout and button states are set once, after
        ' Load has restored the saved width.
        If ThisFormFtt Then
            ThisFormFtt = False
            FormResizeWidthOnly(Me, MIN_WIDTH, MAX_WIDTH)
            MeResize()
            MeUpdateButtons()
            SetFocusTo(Toolbar1)
        End If
    End Sub


    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The history is saved on every close, OK or Cancel, so entries removed with MeRemove stay
        ' removed even after a cancel.
        FolderHistory.RegistryWrite()
        FolderHistory = Nothing
        RegistryWriteInt32(REG_WIDTH, Me.Width)
    End Sub


    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ThisFormFtt = True
            CancelFlag = True
            Me.Text = "Application Data Folder"
            lblHeader.Text = "Select folder for " + ProgramName + " data files." + AdditionalHeader
            FolderHistory = New clsHistory()
            With FolderHistory
                .MaxHistory = HISTORY_LIST_SIZE
                .RegistryKey = REG_HISTORY_LIST
                .RegistryRead("")
                .ComboBoxRefresh(ComboBox1, 0)
            End With
            SetPictureRout.ButtonSetPictureFromImageList(cmdOpenFolder, LocalImageList, LIL.FOLDER_OPEN, 0, 0)
            ' A path passed in by the caller takes priority. Otherwise the initial text is taken
            ' from the history list.
            If Not String.IsNullOrEmpty(FolderPathname) Then
                ComboBox1.Text = FolderPathname
            Else
                ComboBoxSetListIndexByItemData(ComboBox1, 1, 1)
            End If
            SelectAllOnEnterComboBox(ComboBox1)
            ToolbarInitialize()
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            RegistryRestoreWidth(Me, REG_WIDTH, MIN_WIDTH, MAX_WIDTH, DEFAULT_WIDTH)

            SplashScreenClose(0)

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    '=================================================================================
    'If Browse button is clicked
    '=================================================================================
    Private Sub MeBrowse()
        ComboBoxGetFolder(ComboBox1, "Application Data Folder")
    End Sub

    '=================================================================================
    'Remove combo-text from history.
    '=================================================================================
    Private Sub MeRemove()
        With FolderHistory
            ' Deletes the entry matching the current text, then reloads the combo so the list
            ' shows the change.
            .DeleteByItemText(ComboBox1.Text, True)
            .ComboBoxRefresh(ComboBox1, 0)
        End With
        SetFocusTo(ComboBox1)
    End Sub

    '=================================================================================
    'Sort is a toggle
    '=================================================================================
    Private Sub MeSort()
        Dim S As String
        ' The typed text is saved and put back because toggling Sorted re-sorts the list and could
        ' otherwise lose it.
        S = ComboBox1.Text
        ComboBox1.Sorted = (Not ComboBox1.Sorted)
        ComboBox1.Text = S
        SetFocusTo(ComboBox1)
    End Sub
    Private Sub MeClear()
        'Called by CLEAR toolbar-button.
        ComboBox1.Text = ""
        SetFocusTo(ComboBox1)
    End Sub


    '=================================================================================
    'User clicked OK button.
    '=================================================================================
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub
    Private Sub MeOk()
        Try
            ' Example: " D:\Data\ " becomes "D:\Data". "D:\" becomes "D:", and the next step turns
            ' it back into "D:\" so a drive root keeps its backslash.
            FolderPathname = ComboBox1.Text.Trim.TrimEnd("\"c).Trim
            If FolderPathname.Length > 0 Then
                If FolderPathname.EndsWith(":") Then
                    FolderPathname = FolderPathname + "\"
                End If
            End If
            ' Only the exact default path is created automatically. Any other path must already
            ' exist.
            If FolderPathname = DefaultFolder Then
                If Not VdcMisc.ExistFolder(FolderPathname) Then
                    FileRoutX.FolderCreate(FolderPathname)
                End If
            End If

            ' If the folder is missing, the dialog stays open and CancelFlag stays True.
            If VdcMisc.FolderNotFound("", FolderPathname, "Folder", 2, "") Then Exit Sub
            ' The full path is what goes into the history and back to the caller.
            FolderPathname = FileRoutX.FileFullPathname(FolderPathname)

            FolderHistory.Add(FolderPathname, "", "")
            CancelFlag = False
            Me.Close()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '=================================================================================
    'User clicked Cancel button.
    '=================================================================================
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        MeResize()
    End Sub
    Private Sub MeResize()
        Try
            Dim Wid, ToolWid, Hgt As Integer
            GetScaleWidthHeight(Me, Wid, MIN_WIDTH, Hgt, 200)
            '------------- Center OK/Cancel buttons near bottom.
            ButtonConsistentSpacing(True, Me.ClientRectangle.Width - (8 * 2), cmdOK, cmdCancel, Nothing, Nothing)
            '------------- Resize fields based on drag
            ToolWid = Wid - 16 - Toolbar1.Width
            Toolbar1.Left = ToolWid
            ToolWid = ToolWid - 8
            ComboBox1.Width = ToolWid - ComboBox1.Left
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenFolder.Click
        'Open a folder (editable combobox/list)


        Static Lockout As Boolean
        Dim S As String

        ' The static Lockout blocks repeat clicks while Explorer opens. The GoTo and the caught
        ' exceptions both lead to the reset at Here, so Lockout is always cleared.
        If Not Lockout Then
            Lockout = True
            Try
                S = ComboBox1.Text.Trim
                If VdcMisc.FolderNotFound("", S, "Folder", 2, "") Then GoTo Here 'does not exist.
                ShellRoutX.ShellOpenFolderWithExplorer(S, 8)

            Catch ex As Exception
                ExceptionMessage(ex, "")
            End Try
Here:
            Lockout = False
        End If
    End Sub
    '=================================
    'Toolbar setup.
    '=================================
    Private Sub ToolbarInitialize()
        Try
            TbInit(Toolbar1, LocalImageList, TB)
            '----------Standard
            TbAdd(Toolbar1, TB(IM.BROWSE), IM.BROWSE, "Browse for folder...")
            TbAdd(Toolbar1, TB(IM.REMOVE), IM.REMOVE, "Remove item from list")
            TbAdd(Toolbar1, TB(IM.SORT), IM.SORT, "Toggle sort  (alphanumeric vs most-recently-used)")
            TbAdd(Toolbar1, TB(IM.CLEAR), IM.CLEAR, "Clear list")
            TbMinimizeWidth(Toolbar1, False)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub Toolbar1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
        Static Lockout As Boolean
        Dim I As Double

        If Not Lockout Then
            Lockout = True

            ' The clicked item's Tag is parsed with Val and compared with the ids TbAdd stored in
            ' TB. Lockout blocks re-entry while the browse dialog is open.
            I = Val(e.ClickedItem.Tag)
            If I = TB(IM.BROWSE) Then
                MeBrowse()
            ElseIf I = TB(IM.REMOVE) Then
                MeRemove()
            ElseIf I = TB(IM.SORT) Then
                MeSort()
            ElseIf I = TB(IM.CLEAR) Then
                MeClear()
            End If

            Lockout = False
        End If
    End Sub
    '=================================================================
    'Update window
    '=================================================================
    Private Sub MeUpdateButtons()
        Try
            Dim B As Boolean
            Dim S2 As String

            ' OK and Clear need non-blank text. The open-folder button also needs the folder to
            ' exist.
            B = (ComboBox1.Text.Trim.Length > 0)
            cmdOK.Enabled = B
            '---------- Configure toolbar buttons.
            TbButtonEnable(Toolbar1, TB(IM.CLEAR), B)

            If B Then
                S2 = ComboBox1.Text.Trim
                If S2.Length <= 0 Then 'blank
                    B = False
                Else
                    B = ExistFolder(S2)
                End If
            End If
            cmdOpenFolder.Enabled = B

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Both events are handled, so picking from the list and typing both refresh the button states.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        MeUpdateButtons()
    End Sub
    Private Sub ComboBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.TextChanged
        MeUpdateButtons()
    End Sub
End Class
End Namespace
