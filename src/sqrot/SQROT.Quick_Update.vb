' A quick-entry window where the user types dancer names or ids into four boxes (Ready, Absent,
' Sitout, Must Dance), separated by semicolons or line breaks, and applies them as status changes
' in one step. MeApply reads the boxes through MeGetData and checks every token of every box with
' ValidateString, which gathers unknown names in ErrorStr. Only if nothing is unknown does it run
' ProcessString for each box, which resolves tokens with LocateToken and hands the ids and a
' status code to FormRotation.StatusUpdateByArray. Window placement is restored on first
' activation and saved on close, and closing asks for confirmation while any box still holds text.
Imports sqrot.SQROTX
Imports sqrot.HelpDatabaseX
Imports sqrot.GlobalDatabaseX
Imports sqrot.MyMsgBox2X
Imports sqrot.ExceptionRout
Imports sqrot.RemoveCharX
Imports sqrot.FormPropertiesNewX
Imports sqrot.NetMisc
Imports sqrot.Misc
Imports sqrot.FindTok3X
Imports sqrot.VdcMisc
Imports sqrot.SetPictureRout
Imports sqrot.CloseFormOnEscapeOrControlQxxx
Imports sqrot.CenterRout

Namespace sqrot
Public Class frmQuickUpdate

    ''' <summary>
    ''' Reset by Me_Load and set True by ProcessString once it reaches the status update; public, so
    ''' code outside the form can read it.
    ''' </summary>
    Public ModifiedFlag As Boolean = False
    Private Const DELIMITER As String = ";"

    ''' <summary>
    ''' True until the first Activated event, so the restore, resize and focus steps there run once
    ''' per form instance.
    ''' </summary>
    Dim ThisFormFtt As Boolean = True
    ''' <summary>
    ''' These four hold the box texts after RemoveExtraSpaces, refreshed by MeGetData before both
    ''' applying and closing.
    ''' </summary>
    Dim DataReady As String
    Dim DataAbsent As String
    Dim DataSitout As String
    Dim DataMustDance As String
    ''' <summary>
    ''' Collects one entry per unknown token during validation; an empty value after all four checks
    ''' means every name resolved.
    ''' </summary>
    Dim ErrorStr As String
    Const REG_FORM_PROPERTIES As String = "QuickUpdateProperties"
    Const MIN_SCALE_HEIGHT As Integer = 480
    Const MIN_SCALE_WIDTH As Integer = 320
    ''' <summary>
    ''' Used by JumpTo to strip trailing separators and whitespace from a box before a fresh "; " is
    ''' added.
    ''' </summary>
    Dim trimChars As Char() = New Char() {";", " ", vbLf, vbCr}

    Private Sub cmdApply_Click(sender As System.Object, e As System.EventArgs) Handles cmdApply.Click
        MeApply()
    End Sub
    ''' <summary>
    ''' Every box is validated before any update is sent, so a single typo leaves all dancers
    ''' untouched rather than applying part of the input.
    ''' </summary>
    Private Sub MeApply()
        Try
            MeGetData()
            ErrorStr = ""
            ValidateString("Ready", DataReady)
            ValidateString("Absent", DataAbsent)
            ValidateString("Sitout", DataSitout)
            ValidateString("Must Dance", DataMustDance)
            ' With unknown names the message lists them per box, and the form stays open with the
            ' text intact for correction.
            If (ErrorStr.Length > 0) Then
                MyMsgBox2NoReturn(ErrorStr, vbExclamation, "Name(s) not found", MyMsgBox2X.MMB2.ME, 8192, 0, 0, "", "", "")
                Exit Sub
            Else
                ' Status codes go out in this fixed order, so a dancer named in two boxes is sent
                ' twice, the later call following the earlier one.
                ProcessString(-2, DataAbsent)
                ProcessString(-5, DataSitout)
                ProcessString(0, DataReady)
                ProcessString(-4, DataMustDance)
                ' Emptying the boxes before Close means FormClosing finds no text and skips its
                ' "unprocessed data" prompt.
                txtReady.Text = String.Empty
                txtAbsent.Text = String.Empty
                txtSitout.Text = String.Empty
                txtMustDance.Text = String.Empty
                Me.Close()
            End If
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub MeGetData()
        DataReady = RemoveExtraSpaces(txtReady.Text, 0)
        DataAbsent = RemoveExtraSpaces(txtAbsent.Text.Trim, 0)
        DataSitout = RemoveExtraSpaces(txtSitout.Text.Trim, 0)
        DataMustDance = RemoveExtraSpaces(txtMustDance.Text.Trim, 0)
    End Sub

    ''' <summary>
    ''' Activated fires on every return to the window; the flag limits saved-placement restore,
    ''' minimum-size enforcement and focus to the first time.
    ''' </summary>
    Private Sub Me_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        If (ThisFormFtt = True) Then
            ThisFormFtt = False
            FormPropertiesRestoreNew(Me, REG_FORM_PROPERTIES, 0)
            FormResizeWidthAndHeight(Me, MIN_SCALE_WIDTH, 4000, MIN_SCALE_HEIGHT, 4000)
            SetFocusTo(txtReady)
        End If
    End Sub
    ''' <summary>
    ''' Splits on semicolon, CR and LF; the loop starts at index 1, so element 0 is never treated as
    ''' a name. Tokens are uppercased to match LocateToken's uppercase comparisons, and a DancerId
    ''' of zero or less marks the token as unknown.
    ''' </summary>
    Private Sub ValidateString(ProseName As String, PassedStr As String)
        Dim Tok() As String
        Dim Token As String
        Dim DancerId As Integer
        Dim DesiredPartnerId As Integer
        Dim I As Integer

        Try
            Tok = FindTok3(PassedStr, ";" & vbCr & vbLf, 65)
            For I = 1 To Tok.Length - 1
                Token = Tok(I).ToUpper
                LocateToken(Token, DancerId, DesiredPartnerId)
                If (DancerId <= 0) Then
                    ErrorStrAppend(ErrorStr, ProseName + "  --  " + Tok(I), "", "")
                End If
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Saves placement under the same key that Me_Activated restores from.
    ''' </summary>
    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormPropertiesSaveNew(Me, REG_FORM_PROPERTIES)
    End Sub
    ''' <summary>
    ''' Reruns MeGetData so the check reflects what is in the boxes now. DefaultButton2 makes No the
    ''' default, and any answer other than Yes cancels the close and keeps the text.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Response As MsgBoxResult
        Dim Msg As String
        Try
            MeGetData()
            If (DataReady.Length > 0) Or
               (DataAbsent.Length > 0) Or
               (DataSitout.Length > 0) Or
               (DataMustDance.Length > 0) Then
                Msg = "Window contains unprocessed data." & vbCrLf & vbCrLf & "Are you sure you want to close the window?"
                Response = MyMsgBox2(Msg,
                                     MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2,
                                     "Confirm Cancel - Quick Update",
                                     MyMsgBox2X.MMB2.ME,
                                     512,
                                     0, 0,
                                     "", "", "")
                If Response <> MsgBoxResult.Yes Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' Boxes are cleared only once closing is confirmed or there was nothing to lose.
            txtReady.Text = String.Empty
            txtAbsent.Text = String.Empty
            txtSitout.Text = String.Empty
            txtMustDance.Text = String.Empty
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' F1 to F4 move to the four boxes in their on-screen order; F10 does the same as the Apply
    ''' button.
    ''' </summary>
    Private Sub me_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                JumpTo(txtReady)
            Case Keys.F2
                e.Handled = True
                JumpTo(txtAbsent)
            Case Keys.F3
                e.Handled = True
                JumpTo(txtSitout)
            Case Keys.F4
                e.Handled = True
                JumpTo(txtMustDance)
            Case Keys.F10
                e.Handled = True
                MeApply()
        End Select
    End Sub

    ''' <summary>
    ''' Colours and pictures tie each box to its status; the last call lets Escape or Ctrl+Q close
    ''' the form, which still goes through the FormClosing prompt.
    ''' </summary>
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        ModifiedFlag = False
        FormSetIcon(Me, 123)
        txtReady.BackColor = SiColorReady
        txtAbsent.BackColor = SiColorAbsent
        txtSitout.BackColor = SiColorSitout
        txtMustDance.BackColor = SiColorMustDance
        PictureBoxSetPicture(pictReady, 14)
        PictureBoxSetPicture(pictAbsent, 17)
        PictureBoxSetPicture(pictSitout, 16)
        PictureBoxSetPicture(pictMustDance, 15)
        ButtonSetPicture(cmdHelp, 113, 0)
        ButtonSetPicture(cmdApply, 122, 0)
        HandlerAddCloseFormOnEscapeOrControlQ(Me)
    End Sub
    ''' <summary>
    ''' Prepares a box for the next entry: for example "Ann;  " plus CRLF trims to "Ann" and becomes
    ''' "Ann; ", while a box holding only separators ends up empty with no prefix. The caret is then
    ''' put at the end so typing continues after the separator.
    ''' </summary>
    Private Sub JumpTo(TextBox1 As TextBox)
        Try
            Dim TimeStr As String
            TimeStr = TextBox1.Text.TrimEnd(trimChars)
            If (TimeStr.Length > 0) Then
                TextBox1.Text = TimeStr + "; "
            Else
                TextBox1.Text = TimeStr
            End If

            SetFocusTo(TextBox1)
            TextBox1.Select(TextBox1.Text.Length, 0)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        MeResize()
    End Sub
    ''' <summary>
    ''' Space left after the button panel plus 16 and the header area (48 + 8 + lblHelp height) is
    ''' split into six units: Ready and Absent get two each, Sitout and Must Dance one each. For
    ''' example, height 480, button panel 40 and label 20 give 480 - 56 - 76 = 348, so units are 58
    ''' and the panels are 116, 116, 58 and 58 high.
    ''' </summary>
    Private Sub MeResize()
        Dim panelTop As Integer
        Dim panelLeft As Integer
        Dim panelHeight As Integer
        Dim panelWidth As Integer
        Dim CenterWidth As Integer
        Dim CenterHeight As Integer

        Dim ReservedHeight As Integer
        Dim IndivHeight As Integer

        Try
            GetScaleWidthHeight(Me, CenterWidth, MIN_SCALE_WIDTH, CenterHeight, MIN_SCALE_HEIGHT)

            ReservedHeight = CenterHeight
            ReservedHeight -= (16 + panelButtons.Height)
            ReservedHeight -= (48 + 8 + lblHelp.Height)
            IndivHeight = ReservedHeight \ 6

            panelLeft = 0
            panelTop = lblHelp.Top + lblHelp.Height + 8
            panelHeight = 2 * IndivHeight
            panelWidth = CenterWidth
            Me.panelReady.SetBounds(panelLeft, panelTop,
                                    panelWidth, panelHeight)
            ' Each text box fills its panel, keeping 4 pixels below and 16 to the right of its own
            ' offset.
            With Me.txtReady
                .Height = panelHeight - .Top - 4
                .Width = panelWidth - .Left - 16
            End With

            panelTop += panelHeight + 16
            Me.panelAbsent.SetBounds(panelLeft, panelTop,
                                    panelWidth, panelHeight)
            With Me.txtAbsent
                .Height = panelHeight - .Top - 4
                .Width = panelWidth - .Left - 16
            End With

            panelTop += panelHeight + 16
            panelHeight = IndivHeight
            Me.panelSitout.SetBounds(panelLeft, panelTop,
                                    panelWidth, panelHeight)
            With Me.txtSitout
                .Height = panelHeight - .Top - 4
                .Width = panelWidth - .Left - 16
            End With

            panelTop += panelHeight + 16
            Me.PanelMustDance.SetBounds(panelLeft, panelTop,
                                    panelWidth, panelHeight)
            With Me.txtMustDance
                .Height = panelHeight - .Top - 4
                .Width = panelWidth - .Left - 16
            End With

            'Now,move the button panel
            panelTop += panelHeight + 8
            ' The button panel is right-aligned 16 pixels from the edge, and the help button sits
            ' 16 pixels from the left on the same row.
            panelLeft = CenterWidth - 16 - panelButtons.Width
            PanelMove(panelButtons, panelLeft, panelTop, -1)
            ButtonMove(cmdHelp, 16, panelTop, -1)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' SID is sized for two ids per token, since a couple name yields the dancer and the desired
    ''' partner; index 0 stays unused and SI counts filled slots. For example, a short name then a
    ''' couple name give SID(1)=dancer, SID(2)=dancer, SID(3)=partner and SI=3.
    ''' </summary>
    Private Sub ProcessString(NewStatus As Integer, PassedStr As String)
        Dim SID() As Integer
        Dim SI As Integer
        Dim Toks() As String
        Dim Tok As Integer
        Dim Token As String
        Dim DancerId As Integer
        Dim DesiredPartnerId As Integer

        Try
            Toks = FindTok3(PassedStr, ";" & vbCr & vbLf, 65)
            ' An empty box returns here, so no update is sent and ModifiedFlag is left unchanged.
            If ((Toks.Length - 1) <= 0) Then Exit Sub
            ReDim SID(((Toks.Length - 1) * 2))
            SI = 0
            For Tok = 1 To Toks.Length - 1
                Token = Toks(Tok).ToUpper
                LocateToken(Token, DancerId, DesiredPartnerId)
                If (DancerId > 0) Then
                    SI += 1
                    SID(SI) = DancerId
                    If (DesiredPartnerId > 0) Then
                        SI += 1
                        SID(SI) = DesiredPartnerId
                    End If
                End If
            Next
            ' Reached even when no token resolved, in which case SI is 0 when passed on.
            ModifiedFlag = True
            FormRotation.StatusUpdateByArray(SID, SI, NewStatus)
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Both outputs start at -1 and the first match returns at once. For each dancer in index order
    ''' it compares long name, short name and couple name after the same space cleanup and
    ''' uppercasing, so case and doubled spaces do not matter and duplicates resolve to the lowest
    ''' index. Only a couple-name match sets DesiredPartnerId.
    ''' </summary>
    Private Sub LocateToken(CurToken As String,
                            ByRef DancerId As Integer,
                            ByRef DesiredPartnerId As Integer)
        Dim IdType As String
        Dim TokenId As Integer
        Dim Idx As Integer
        Dim DancerIdx As Integer
        Dim GlobalId As Integer

        DancerId = -1
        DesiredPartnerId = -1
        Try
            For Idx = 1 To NumberOfDancers
                If (CurToken = RemoveExtraSpaces(DancerInfoRec(Idx).LongName, 0).ToUpper) Then
                    DancerId = DancerInfoRec(Idx).DancerId
                    Exit Sub
                End If
                If (CurToken = RemoveExtraSpaces(DancerInfoRec(Idx).ShortName, 0).ToUpper) Then
                    DancerId = DancerInfoRec(Idx).DancerId
                    Exit Sub
                End If
                If (CurToken = RemoveExtraSpaces(DancerInfoRec(Idx).ShortName, 0).ToUpper) Then
                    DancerId = DancerInfoRec(Idx).DancerId
                    Exit Sub
                End If
                If (CurToken = RemoveExtraSpaces(DancerInfoRec(Idx).CoupleName, 0).ToUpper) Then
                    DancerId = DancerInfoRec(Idx).DancerId
                    DesiredPartnerId = DancerInfoRec(Idx).DesiredPartnerId
                    Exit Sub
                End If
                ' A token such as "L12" is read as local id 12 and accepted only when
                ' DancerIdToDancerIndex finds it; "G12" is mapped through GlobalIdToDancerId, and
                ' that result becomes the DancerId.
                If (CurToken.Length >= 2) Then
                    IdType = CurToken(0).ToString.ToUpper
                    If (IdType = "L") Or (IdType = "G") Then
                        If IsNumeric(CurToken.Substring(1)) Then
                            TokenId = ValInt32(CurToken.Substring(1))
                            If (TokenId > 0) Then
                                Select Case IdType
                                    Case "L"
                                        DancerIdx = DancerIdToDancerIndex(TokenId)
                                        If (DancerIdx > 0) Then
                                            DancerId = TokenId
                                            Exit Sub
                                        End If
                                    Case "G"
                                        GlobalId = GlobalIdToDancerId(TokenId)
                                        If (GlobalId > 0) Then
                                            DancerId = GlobalId
                                            Exit Sub
                                        End If
                                End Select
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help entry for this window.
    ''' </summary>
    Private Sub cmdHelp_Click(sender As System.Object, e As System.EventArgs) Handles cmdHelp.Click
        HelpDatabase.ShowUniqueId(304, 0)
    End Sub
End Class
End Namespace
