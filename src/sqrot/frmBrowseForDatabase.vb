' Dialog that lets the user choose a database file pathname by typing it, picking it from a
' history list in ComboBox1, or browsing for it in a file dialog. Load reads the history from the
' registry under RegHistoryListName and fills the combo box. Toolbar clicks are routed through
' Toolbar1_ItemClicked to the browse, remove, sort and clear actions, and every text or selection
' change calls MeUpdateButtons. OK or Enter checks the file, adds it to the history, sets
' SelectedFlag and closes. FormClosed writes the history and the form width back to the registry.
' Callers set FormCaption, DatabasePathname and RegHistoryListName before showing the form, and
' read SelectedFlag and DatabasePathname afterwards.
Imports VB = Microsoft.VisualBasic
#Region "frmBrowseForDatabase -- Form for selecting a database"
#End Region
Namespace sqrot
Friend Class frmBrowseForDatabase
    Inherits System.Windows.Forms.Form
#Region "Class-level Declarations"
    ' === Icon & Bitmap IMAGELIST constants (note: must match IMAGELIST!) ========
    Private Enum IM                                     ' Images
        ''' <summary>
        ''' Each value is both the toolbar image index and the slot in TB that holds that button's
        ''' index; dimension = 4 sizes TB as five slots, 0 through 4.
        ''' </summary>
        BROWSE = 0
        REMOVE = 1
        SORT = 2
        CLEAR = 3
        dimension = 4
    End Enum
    Private Enum LIL                           ' ImageList Images & Labels entries
        BROWSE = 0
        REMOVE = 1
        SORT = 2
        CLEAR = 3
    End Enum
    ' === Public Class Properties ================================================
    Public FormCaption As String = ""                   ' in:  Form-changed identifier
    ''' <summary>
    ''' Load resets this to False, and only MeOk sets it True, once the file check passes; Cancel
    ''' and Escape leave it False.
    ''' </summary>
    Public SelectedFlag As Boolean = False              ' out: OK/Cancel flags
    ''' <summary>
    ''' MeOk reassigns this before its file check, and MeBrowse before its dialog, so it can differ
    ''' from the input even when SelectedFlag stays False.
    ''' </summary>
    Public DatabasePathname As String = ""              ' in/out: if in specified, 
    '   out: If changed, new pathname
    Public RegHistoryListName As String = "BrowseForDatabaseHistoryList" ' in: registry history-list name
    Const HISTORY_LIST_SIZE As Int32 = 20               ' History list size
    ' === Constants ==============================================================
    Private Const MIN_WIDTH = 400
    Private Const MAX_WIDTH = 2000
    Private Const DEFAULT_WIDTH = 570
    ' === Class Storage ==========================================================
    Dim TB(IM.dimension) As Int32                       ' toolbar button indexes
    ''' <summary>
    ''' Activated fires every time the form regains focus; this flag limits the button setup and
    ''' sizing to the first activation.
    ''' </summary>
    Dim ThisFormFtt As Boolean = True                   ' True first entry to form
    ' dialog history tables
    Private DatabaseHistory As clsHistory               ' pathname history
#End Region
    Private Sub cmdOK_Click(ByVal sender As System.Object, _
                          ByVal e As System.EventArgs) Handles cmdOK.Click
        MeOk()
    End Sub
    Private Sub MeOk()
        Try
            ' The Enter key reaches MeOk without going through the button, so this guard makes
            ' Enter do nothing while the text is blank.
            If Not Me.cmdOK.Enabled Then Exit Sub
            DatabasePathname = Me.ComboBox1.Text.Trim

            ' A True result exits before the history add, so SelectedFlag stays False and the form
            ' stays open for correction.
            If FileNotFound("", DatabasePathname, "File", 1 _
            ) Then Exit Sub ' err msg already displayed from function call
            ' The entry is added before Close so that the RegistryWrite in FormClosed saves it.
            DatabaseHistory.Add(DatabasePathname, "", "")
            SelectedFlag = True
            Me.Close()
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub Me_Activated(ByVal sender As System.Object, _
                     ByVal e As System.EventArgs) Handles Me.Activated
        If Me.ThisFormFtt Then              ' if first time thru ...
            Me.ThisFormFtt = False          ' turn off first time thru stuff
            ' Runs after Load has set the combo text, so OK, Clear and Open Folder start out
            ' matching that text.
            MeUpdateButtons()
            FormResizeWidthOnly(Me, MIN_WIDTH, MAX_WIDTH)
            FormMakeVisible(Me, 0)
        End If
    End Sub
    Private Sub Me_FormClosed(ByVal sender As System.Object, _
                           ByVal e As System.Windows.Forms.FormClosedEventArgs _
                           ) Handles Me.FormClosed
        ' Runs on every close path, including Cancel and Escape, so removals made by MeRemove are
        ' saved even when no file is chosen.
        DatabaseHistory.RegistryWrite()
        DatabaseHistory = Nothing
        If RegHistoryListName.Length > 0 Then _
        RegistryWriteInt32(RegHistoryListName + "Width", Me.Width)
    End Sub
    Private Sub Me_KeyDown(ByVal sender As Object _
        , ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode                               ' Look at key pressed . . .
            Case System.Windows.Forms.Keys.Enter
                e.Handled = True
                MeOk()
        End Select
    End Sub
    Private Sub Me_Load(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Clearing the flag here means only a completed MeOk reports success.
            SelectedFlag = False
            If Me.FormCaption.Length > 0 Then
                Me.Text = Me.FormCaption
            Else
                Me.Text = "Open Database"
            End If
            DatabaseHistory = New clsHistory
            With DatabaseHistory                                  ' Database history
                .MaxHistory = HISTORY_LIST_SIZE
                .RegistryKey = RegHistoryListName
                ' The history is read before ComboBoxRefresh so that the list is filled from the
                ' stored entries.
                .RegistryRead("")
                .ComboBoxRefresh(ComboBox1, clsHistory.cbColumns.Item)
            End With

            ' A pathname supplied by the caller takes precedence over the history selection.
            If Not String.IsNullOrEmpty(DatabasePathname) Then
                ComboBox1.Text = DatabasePathname
            Else
                ComboBoxSetListIndexByItemData(ComboBox1, 1, 1S)
            End If
            ToolbarInitialize()
            HandlerAddCloseFormOnEscapeOrControlQ(Me)
            ' The 16 pixels leave margin space inside the client width when the OK and Cancel
            ' buttons are spaced.
            ButtonConsistentSpacing(True, Me.ClientRectangle.Width - 16, Me.cmdOK, Me.cmdCancel, Nothing, Nothing)
            If RegHistoryListName.Length > 0 Then _
            RegistryRestoreWidth(Me, RegHistoryListName + "Width", MIN_WIDTH, MAX_WIDTH, DEFAULT_WIDTH)
            ' The width is restored first, so the centering works from the final form size.
            If Me.ParentForm Is Nothing Then
                FormCenterOnScreen(Me, 0)               ' Center display form on screen
            Else
                FormCenterOnParent(Me, Me.ParentForm)    ' Center display form on parent
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub MeBrowse()
        Try
            Dim DialogTitle As String
            Dim MultiSelect As Boolean
            Dim NoCancel As Boolean
            Dim FileTypes As String
            Dim FilterIndex As Int32

            DatabasePathname = Me.ComboBox1.Text

            ' Filter entries come in description|pattern pairs; FilterIndex 2 preselects the
            ' second pair, the Access entry.
            FileTypes = "All Files (*.*)|*.*" _
                                   & "|Microsoft Access Databases (*.*mdb)|*.*mdb"
            FilterIndex = 2                    ' 1-based filetype-filter index
            ' === strip leading "open" from frmtext text
            DialogTitle = Me.Text
            ' Compare is case-insensitive: the caption "Open Database" matches at position 1, is
            ' longer than 5 characters, and becomes "Database"; a caption such as "Select DB"
            ' becomes "Database File".
            If InStr(DialogTitle, "Open ", CompareMethod.Text) = 1 Then
                If DialogTitle.Length > 5 Then DialogTitle = DialogTitle.Substring(5)
            Else
                DialogTitle = "Database File"
            End If
            GetInputPathname(DialogTitle, DatabasePathname, FileTypes, FilterIndex _
                    , MultiSelect, NoCancel, 128)

            ' After the call, MultiSelect is treated as the result flag: when it is False, the
            ' combo text is left unchanged.
            If Not MultiSelect Then Exit Sub
            Me.ComboBox1.Text = DatabasePathname
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub MeRemove()
        Try
            With DatabaseHistory
                ' Deletes the history entry matching the current text, then reloads the list so
                ' the combo box reflects the deletion.
                .DeleteByItemText(Me.ComboBox1.Text, True)
                .ComboBoxRefresh(ComboBox1, clsHistory.cbColumns.Item)
            End With
            SetFocusTo(Me.ComboBox1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub MeSort()
        Try
            Dim TempString As String
            ' The text is saved first because sorting or refilling the list can change what the
            ' combo box shows; it is put back afterwards.
            TempString = Me.ComboBox1.Text
            Me.ComboBox1.Sorted = Not Me.ComboBox1.Sorted
            ' When sorting is switched on, the combo box orders the items itself; switching it off
            ' refills from the history to restore most-recently-used order.
            If Not Me.ComboBox1.Sorted Then DatabaseHistory.ComboBoxRefresh(ComboBox1, clsHistory.cbColumns.Item)
            Me.ComboBox1.Text = TempString
            SetFocusTo(Me.ComboBox1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub MeClear()
        Me.ComboBox1.Text = String.Empty
        SetFocusTo(Me.ComboBox1)
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal eventSender As System.Object, _
                        ByVal eventArgs As System.EventArgs) _
                                Handles ComboBox1.SelectedIndexChanged
        MeUpdateButtons()
    End Sub
    Private Sub MeUpdateButtons()
        Try
            ' The same flag drives OK and Clear (non-blank text), then is narrowed for Open
            ' Folder, which also needs FolderFromPathname to return a folder that ExistFolder
            ' finds.
            Dim EnableFlag As Boolean = (Me.ComboBox1.Text.Trim.Length > 0)

            Me.cmdOK.Enabled = EnableFlag
            TbButtonEnable(Me.Toolbar1, TB(IM.CLEAR), EnableFlag)

            If EnableFlag Then
                Dim FolderName As String = FolderFromPathname(Me.ComboBox1.Text.Trim, 0)
                If FolderName.Length <= 0 Then
                    EnableFlag = False
                Else
                    EnableFlag = ExistFolder(FolderName)
                End If
            End If

            Me.cmdOpenFolder.Enabled = EnableFlag
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub ComboBox1_TextChanged(ByVal eventSender As System.Object, _
                           ByVal eventArgs As System.EventArgs) _
                            Handles ComboBox1.TextChanged
        MeUpdateButtons()
    End Sub
    Private Sub Me_Resize(ByVal sender As System.Object _
                            , ByVal e As System.EventArgs _
                            ) Handles Me.Resize
        Try
            Dim ScaleHeight As Int32
            Dim ScaleWidth As Int32
            Dim Pixels As Int32

            ' The width and height are read with floors of 400 and 200.
            GetScaleWidthHeight(Me, ScaleWidth, MIN_WIDTH, ScaleHeight, 200)

            ' Position right end of toolbar (it autosizes)
            Pixels = ScaleWidth - 16 - Me.Toolbar1.Width
            Me.Toolbar1.Left = Pixels
            Pixels = Pixels - 8
            ' Constrain width of combo-box
            Me.ComboBox1.Width = Pixels - Me.ComboBox1.Left
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub ToolbarInitialize()
        Try
            ' TB is passed in so that each TbAdd can record its button index in the slot named by
            ' its IM value.
            TbInit(Me.Toolbar1, Me.LocalImageList, TB)
            TbAdd(Me.Toolbar1, TB(IM.BROWSE), IM.BROWSE, "Browse for database...")
            TbAdd(Me.Toolbar1, TB(IM.REMOVE), IM.REMOVE, "Remove item from list")
            TbAdd(Me.Toolbar1, TB(IM.SORT), IM.SORT, "Toggle sort  " _
                        + "(alphanumeric vs most-recently-used)")
            TbAdd(Me.Toolbar1, TB(IM.CLEAR), IM.CLEAR, "Clear list")
            TbMinimizeWidth(Me.Toolbar1, False)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub Toolbar1_ItemClicked(ByVal sender As System.Object _
                    , ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs _
                    ) Handles Toolbar1.ItemClicked
        ' The Static flag blocks a second click from starting another action while one is still
        ' running, such as while the browse dialog is open.
        Static ICInUse As Boolean = False
        If ICInUse Then Exit Sub
        ICInUse = True
        Dim Tbi As Double
        ' Val returns 0 for a non-numeric Tag; the Double result is compared with the Int32
        ' entries in TB.
        Tbi = Val(e.ClickedItem.Tag)
        If Tbi = TB(IM.BROWSE) Then
            MeBrowse()
        ElseIf Tbi = TB(IM.REMOVE) Then
            MeRemove()
        ElseIf Tbi = TB(IM.SORT) Then
            MeSort()
        ElseIf Tbi = TB(IM.CLEAR) Then
            MeClear()
        End If
        ICInUse = False
    End Sub
    Private Sub cmdOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenFolder.Click
        ' The same re-entry guard as the toolbar; both the cancel GoTo and the Catch fall through
        ' to DoneOFClick, so the flag is always cleared.
        Static OFInUse As Boolean = False
        If OFInUse Then Exit Sub
        OFInUse = True
        Try
            Dim FolderName As String = FolderFromPathname(Me.ComboBox1.Text.Trim, 0)     ' Get full folder name
            ' exit on cancel or other failure
            If FolderNotFound("", FolderName, "Folder", 2, "") Then GoTo DoneOFClick
            ShellOpenFolderWithExplorer(FolderName, 8)          ' Open user selected folder
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
DoneOFClick:
        OFInUse = False
    End Sub
End Class
End Namespace
