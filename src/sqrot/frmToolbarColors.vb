' Lets the user choose toolbar background and foreground colors, from a list of preset schemes or
' a color dialog, and previews them on two sample toolbars. Load reads the saved colors into the
' shared toolbar settings and copies them into LocalColorB and LocalColorF, which every later
' handler edits. MeUpdate paints the preview by putting the local colors into the shared settings
' only for the refresh, then restoring them. Only MeOk makes the choice permanent by writing the
' shared values, the registry and every form. The ThisFormFtt flag stays set until the first
' activation, so combo events raised during Load are ignored.
Namespace sqrot
Public Class frmToolbarColors

#Region "Event Handlers"

  Private Sub Me_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    ' First activation only: clearing the flag here lets ComboBox1_SelectedIndexChanged start
    ' reacting to the user from now on.
    If ThisFormFtt Then
      ThisFormFtt = False
      SetFocusTo(ComboBox1)
    End If
  End Sub

  Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    Try
      Text = "Toolbar Colors"
      '
      ' Load registry settings into the shared variables
      '
      clsToolbarColors.RegistryRead()
      '
      ' Initialize with the registry settings
      '
      LocalColorB = ToolbarRoutX.ColorToolbarBackground
      LocalColorF = ToolbarRoutX.ColorToolbarForeground
      ' The sample toolbars must exist before MeUpdate refreshes them further down.
      ToolbarInitialize()
      '
      ' Now load the color scheme data
      '
      NData = 0
      MaxNData = 17
      ' Index 0 is left unused because MeAdd increments NData before writing, so the 17 MeAdd
      ' calls below fill 1 to 17. An 18th scheme would need MaxNData raised first.
      ReDim CData(MaxNData)

      MeAdd("1: Lightest", SystemColors.ControlLightLight, SystemColors.ControlText)
      MeAdd("2: Light", SystemColors.ControlLight, SystemColors.ControlText)
      MeAdd("3: Normal", SystemColors.Control, SystemColors.ControlText)
      MeAdd("4: Dark", SystemColors.ControlDark, SystemColors.ControlText)
      MeAdd("5: Darkest", SystemColors.ControlDarkDark, SystemColors.ControlText)
      MeAdd("Style A", SystemColors.ActiveCaption, SystemColors.ActiveCaptionText)
      MeAdd("Style H", SystemColors.Highlight, SystemColors.HighlightText)
      MeAdd("Style I", SystemColors.Info, SystemColors.InfoText)
      MeAdd("Style W", SystemColors.Window, SystemColors.WindowText)
      MeAdd("Style B", Color.Beige, Color.Blue)
      MeAdd("Red", Color.FromArgb(255, 221, 221), Color.FromArgb(128, 0, 0))
      MeAdd("Green", Color.FromArgb(221, 255, 221), Color.FromArgb(0, 128, 0))
      MeAdd("Blue", Color.FromArgb(221, 221, 255), Color.FromArgb(0, 0, 128))
      MeAdd("Black on White", Color.FromArgb(255, 255, 255), Color.FromArgb(0, 0, 0))
      MeAdd("Blue on Orange", Color.FromArgb(255, 217, 179), Color.FromArgb(0, 0, 215))
      MeAdd("Black on Green", Color.FromArgb(155, 255, 205), Color.FromArgb(0, 0, 0))
      MeAdd("Black on Yellow", Color.FromArgb(255, 255, 179), Color.FromArgb(0, 0, 0))

      '
      ' Load the ComboBox
      '
      ComboBoxPopulateBegin(ComboBox1)
      For J As Integer = 1 To NData
        ' Each scheme's index is stored as the item data, which ComboBoxGetSelectedItemId and
        ' ComboBoxSetListIndexByItemData read back.
        ComboBoxAddItem(ComboBox1, CData(J).Name, J)
      Next J
      ComboBoxPopulateEnd(ComboBox1)
      '
      ' Align the buttons
      '
      ButtonConsistentSpacing(True, ClientRectangle.Width - 16, cmdOK, cmdCancel, Nothing, Nothing)
      '
      ' Set the combo index based on the current colors
      '
      MeResetIndex()

      MeUpdate()

      HandlerAddCloseFormOnEscapeOrControlQ(Me)

      ButtonSetPictureFromImageList(cmdReset, ImageList1, LIL.RESET, 0, 0)
      ' The local colors still equal the saved ones, so there is nothing to reset yet.
      cmdReset.Enabled = False

    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles cmdCancel.Click
    ' Closes without touching the shared colors or the registry, so nothing the user previewed is
    ' kept.
    Me.Close()
  End Sub

  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    MeOk()
  End Sub

  ''' <summary>
  ''' Order matters here: the shared values must hold the new colors before RegistryWrite saves them
  ''' and before UpdateAllForms repaints the other forms.
  ''' </summary>
  Private Sub MeOk()
    Try
      '
      ' save the local colors to the shared variables
      '
      ToolbarRoutX.ColorToolbarBackground = LocalColorB
      ToolbarRoutX.ColorToolbarForeground = LocalColorF
      '
      ' write the values to the registry
      '
      clsToolbarColors.RegistryWrite()
      '
      ' update all the forms
      '
      clsToolbarColors.UpdateAllForms()
      Me.Close()
    Catch EX As Exception
      ExceptionMessage(EX, "")
    End Try
  End Sub


  Private Sub ToolbarInitialize()
    '
    ' Initialize the toolbars
    '
    Try
      TbInit(ToolbarL, ImageList1, TL)
      TbAdd(ToolbarL, TL(IL.BROWSE), LIL.BROWSE, "Browse for database...")
      TbAdd(ToolbarL, TL(IL.DELETE), LIL.DELETE, "Remove item from list")
      TbAdd(ToolbarL, TL(IL.SORT), LIL.SORT, "Alphanumeric sort")
      TbAdd(ToolbarL, TL(IL.CLEAR), LIL.CLEAR, "Clear list")
      TbMinimizeWidth(ToolbarL, False)

      TbInit(ToolbarB, ImageList1, TB)
      TbAddWithCaption(ToolbarB, TB(IB.NEW), LIL.NEW, "Add new item", "New")
      TbAddWithCaption(ToolbarB, TB(IB.EDIT), LIL.EDIT, "Edit item", "Edit")
      TbSep(ToolbarB)
      TbAddWithCaption(ToolbarB, TB(IB.DELETE), LIL.DELETE, "Delete item", "Delete")
      TbSep(ToolbarB)
      TbAddWithCaption(ToolbarB, TB(IB.DISABLED), LIL.DISABLED, "This item is disabled", "Disabled")
      TbMinimizeWidth(ToolbarB, False)
      ' The Disabled button is turned off so the preview also shows how a disabled item looks in
      ' the chosen colors.
      TbButtonEnable(ToolbarB, TB(IB.DISABLED), False)
    Catch EX As Exception
      ExceptionMessage(EX, "")
    End Try
  End Sub

  Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
    Try
      '
      ' Press Enter to accept
      '
      Select Case e.KeyCode
        Case Keys.Enter
          e.Handled = True
          ' Enter in the combo box accepts the colors the same way as OK, and Handled stops the
          ' key from being processed further.
          MeOk()
      End Select
    Catch EX As Exception
      ExceptionMessage(EX, "")
    End Try
  End Sub

  Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
    '
    ' Determine which item is selected, and update the local colors
    '
    Dim ItemId As Integer
    If ThisFormFtt Then Return
    Try
      ItemId = ComboBoxGetSelectedItemId(ComboBox1)  ' shortcut, index 0 isn't used anyway
      ' A cleared selection gives an id outside 1 to NData, for example after a dialog color that
      ' matches no scheme. The local colors are then kept, but the preview is still refreshed.
      If ItemId < 1 Or ItemId > NData Then
        ' no object selected, so just update this item
      Else
        LocalColorB = CData(ItemId).Background
        LocalColorF = CData(ItemId).Foreground
      End If
      MeUpdate()
      cmdReset.Enabled = True
    Catch EX As Exception
      ExceptionMessage(EX, "")
    End Try
  End Sub

  Private Sub ToolbarItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolbarL.ItemClicked, ToolbarB.ItemClicked
    ' Clicks on either sample toolbar only show a notice, since the buttons have no function on
    ' this form.
    MeDisplayPurposesOnly()
  End Sub

  Private Sub MeDisplayPurposesOnly()
    ' The static flag blocks a second message box if another toolbar click arrives while the first
    ' one is still open.
    Static ThisFormInUse As Boolean = False
    If ThisFormInUse Then Return
    ThisFormInUse = True
    MsgBox("Button is for display purposes only")
    SetFocusTo(ComboBox1)
    ThisFormInUse = False
  End Sub

  Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset.Click
    ' Reset to the current system colors
    Try
      ' MeUpdate always puts the shared values back, so they still hold the colors read at Load.
      LocalColorB = ToolbarRoutX.ColorToolbarBackground
      LocalColorF = ToolbarRoutX.ColorToolbarForeground
      MeResetIndex()
      MeUpdate()
      SetFocusTo(ComboBox1)
      ' Disabled after MeResetIndex, because a selection change raised there can turn the button
      ' back on.
      cmdReset.Enabled = False
    Catch EX As Exception
      ExceptionMessage(EX, "")
    End Try
  End Sub

  Private Sub MeUpdate()
    Dim LogicalColorL, LogicalColorF As Color

    Try
      '
      ' save logical colors so we can restore them after preview
      '
      LogicalColorL = ToolbarRoutX.ColorToolbarBackground
      LogicalColorF = ToolbarRoutX.ColorToolbarForeground
      '
      ' put the local colors into the logical colors
      '
      ToolbarRoutX.ColorToolbarBackground = LocalColorB
      ToolbarRoutX.ColorToolbarForeground = LocalColorF
      '
      ' update the toolbars
      '
      clsToolbarColors.ToolbarRefresh(ToolbarL)
      clsToolbarColors.ToolbarRefresh(ToolbarB)
      '
      ' put the logical colors back
      '
      ToolbarRoutX.ColorToolbarBackground = LogicalColorL
      ToolbarRoutX.ColorToolbarForeground = LogicalColorF

      '
      ' update the buttons
      '
      cmdBackground.BackColor = LocalColorB
      cmdForeground.BackColor = LocalColorF
    Catch EX As Exception
      ExceptionMessage(EX, "")
    End Try
  End Sub


  Private Sub cmdBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackground.Click
    ColorDialogWithTitle(LocalColorB, "Toolbar Background Color", True)
    ' The chosen colors are kept aside because MeResetIndex may change the combo selection. The
    ' SelectedIndexChanged handler could then overwrite the local colors.
    Dim LocalB, LocalF As Color
    LocalB = LocalColorB
    LocalF = LocalColorF

    MeResetIndex()
    LocalColorB = LocalB
    LocalColorF = LocalF

    MeUpdate()
    cmdReset.Enabled = True
  End Sub

  Private Sub cmdForeground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdForeground.Click
    ' Same steps as cmdBackground_Click, applied to the foreground color.
    ColorDialogWithTitle(LocalColorF, "Toolbar Foreground Color", True)
    Dim LocalB, LocalF As Color
    LocalB = LocalColorB
    LocalF = LocalColorF

    MeResetIndex()
    LocalColorB = LocalB
    LocalColorF = LocalF

    MeUpdate()
    cmdReset.Enabled = True
  End Sub

  Private Sub MeResetIndex()
    '
    ' Set the combobox index based on the LocalColors
    '
    Dim J As Integer
    Dim KB, KF As Integer
    Dim K As Integer
    Try
      J = 0
      ' The colors are compared as OLE integers rather than as Color values. The first scheme
      ' whose pair matches both values is selected. For example, black on yellow matches K = 17.
      KB = System.Drawing.ColorTranslator.ToOle(LocalColorB)
      KF = System.Drawing.ColorTranslator.ToOle(LocalColorF)
      For K = 1 To ComboBox1.Items.Count
        If KB = System.Drawing.ColorTranslator.ToOle(CData(K).Background) _
            AndAlso KF = System.Drawing.ColorTranslator.ToOle(CData(K).Foreground) Then
          J = K
          Exit For
        End If
      Next K
      If J > 0 Then
        ComboBoxSetListIndexByItemData(ComboBox1, J, False, 2)
      Else
        ' With no matching scheme, the selection is cleared so the list does not show a scheme
        ' that is not in use.
        ComboBoxSelectionClear(ComboBox1)
      End If
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub


#End Region


#Region "Internal Procedures"

  ''' <summary>
  ''' Appends one scheme at the next index. It relies on CData already being sized by the ReDim in
  ''' Load.
  ''' </summary>
  Private Sub MeAdd(ByVal Name As String, ByVal Background As Color, ByVal Foreground As Color)
    NData += 1
    With CData(NData)
      .Name = Name
      .Background = Background
      .Foreground = Foreground
    End With
  End Sub

#End Region

#Region "Internal Variables"

  ''' <summary>
  ''' Set until the form is first activated, and used to ignore combo events raised during Load.
  ''' </summary>
  Private ThisFormFtt As Boolean = True
  '
  ' The is a dynamic array of pre-defined color schemes
  '
  Private Structure CDataRecord
    Dim Name As String
    Dim Background, Foreground As Color
  End Structure
  '
  ' These variables contain the user-selected colors
  '
  Private LocalColorB As Color
  Private LocalColorF As Color
  '
  ' The toolbar stuff
  '
  Private CData() As CDataRecord
  Private MaxNData As Integer = 0
  Private NData As Integer = 0
  ''' <summary>
  ''' These values index into ImageList1 and are shared by both toolbars and the Reset button.
  ''' </summary>
  Private Enum LIL   ' Left toolbar image list index (also used for buttons)
    BROWSE = 0
    DELETE = 1
    SORT = 2
    CLEAR = 3
    [NEW] = 4
    EDIT = 5
    DISABLED = 6
    RESET = 7
  End Enum
  Private Enum IL   ' Left toolbar buttonlist index
    BROWSE = 0
    DELETE = 1
    SORT = 2
    CLEAR = 3
    dimension = 4
  End Enum
  ''' <summary>
  ''' The arrays are declared with upper bound dimension, which gives five slots (0 to 4) for the
  ''' four buttons on each toolbar.
  ''' </summary>
  Private TL(IL.dimension) As Integer
  Private Enum IB   ' Bottom toolbar buttonlist index
    [NEW] = 0
    EDIT = 1
    DELETE = 2
    DISABLED = 3
    dimension = 4
  End Enum
  Private TB(IB.dimension) As Integer

#End Region

End Class
End Namespace
