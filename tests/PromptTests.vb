Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' The prompts, message boxes and text viewer through their module routines, answered as a user
''' would; a dialog left alone is closed by the fixture's watcher, as a user's Cancel. Also the
''' rich-text routines of the program's text windows.
''' </summary>
<Collection("Program")>
Public Class PromptTests

    Public Sub New(Fixture As ProgramFixture)
    End Sub

    ''' <summary>
    ''' Calls Routine while a timer on the test thread (run by the dialog's own loop) does Act on
    ''' the first visible T. Should the fixture's watcher (every 300 ms) close the dialog before
    ''' the timer sees it, Routine is called again, at most three times.
    ''' </summary>
    Private Shared Sub Answer(Of T As Form)(ByVal Act As Action(Of T), ByVal Routine As Action)
        For Attempt As Integer = 1 To 3
            Dim Acted As Boolean = False
            Using Tmr As New Timer With {.Interval = 10}
                AddHandler Tmr.Tick, Sub()
                                         Dim F As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(X) X.Visible)
                                         If F Is Nothing OrElse Acted Then Exit Sub
                                         Acted = True
                                         Act(F)
                                     End Sub
                Tmr.Start()
                Routine()
            End Using
            If Acted Then Exit Sub
        Next
    End Sub

    Private Shared Function Btn(ByVal F As Form, ByVal Text As String) As Button
        Return F.Controls.OfType(Of Button).First(Function(B) B.Text = Text)
    End Function

    <Fact>
    Public Sub AdministratorPasswordIsComparedWithoutRegardToCase()
        Using Main As New frmMain
            If AdministratorModeFlag Then Main.mnuAdministratorMode.PerformClick()
            Answer(Of frmEditText)(Sub(F)
                                       F.Text1.Text = "vdcTFX"
                                       F.cmdOK.PerformClick()
                                   End Sub, AddressOf Main.mnuAdministratorMode.PerformClick)
            Assert.False(AdministratorModeFlag)
            Assert.Contains(ProgramFixture.Dialogs, Function(D) D.Contains("Incorrect Password"))

            Answer(Of frmEditText)(Sub(F)
                                       F.Text1.Text = "vdcTfa"
                                       F.cmdOK.PerformClick()
                                   End Sub, AddressOf Main.mnuAdministratorMode.PerformClick)
            Assert.True(AdministratorModeFlag)
            Main.mnuAdministratorMode.PerformClick()
            Assert.False(AdministratorModeFlag)
        End Using
    End Sub

    <Fact>
    Public Sub ButtonBoxReturnsPressedButtonNumber()
        Dim Selected As Integer = 1
        Dim Ask As Action = Sub() ButtonBox(Nothing, "Import", "Duplicate found", 3, {Nothing, "Replace this record", "Skip this record", "Abort"}, Selected, MMB2.NONE, 0)
        Answer(Of frmButtonBox)(Sub(F) Btn(F, "Skip this record").PerformClick(), Ask)
        Assert.Equal(2, Selected)
        Ask()
        Assert.Equal(-1, Selected)
    End Sub

    <Fact>
    Public Sub ImagePathRefusesAnExistingTextFileAndKeepsIt()
        Dim Notes As String = FolderAndFilename(AppDataFolder, "notes.txt"), Pathname As String = Notes
        File.WriteAllText(Notes, "keep")
        Dim Chosen As Boolean, Taken As Integer, Last As Form = Nothing
        ' Save, then OK to replace; the refusal and the dialog shown again are left to the watcher (Cancel).
        Using Tmr As New Timer With {.Interval = 50}
            AddHandler Tmr.Tick, Sub()
                                     Dim F As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(X) X.Modal AndAlso X.Visible)
                                     If F Is Nothing OrElse F Is Last OrElse Taken = 2 OrElse F.AcceptButton Is Nothing Then Exit Sub
                                     Last = F
                                     Taken += 1
                                     F.BeginInvoke(New MethodInvoker(AddressOf CType(F.AcceptButton, Button).PerformClick))
                                 End Sub
            Tmr.Start()
            GetOutputPathnameForImage(Pathname, Chosen)
        End Using
        Assert.False(Chosen)
        Assert.Equal("keep", File.ReadAllText(Notes))
    End Sub

    <Fact>
    Public Sub MyMsgBox2ReturnsAnswerAndCheckBox()
        Dim Checked As Boolean = False
        Dim Result As MsgBoxResult
        Answer(Of frmMyMsgBox2)(Sub(F)
                                    F.chkBox.Checked = True
                                    Btn(F, "&No").PerformClick()
                                End Sub, Sub() Result = MyMsgBox2Checkbox("Go on?", MsgBoxStyle.YesNo, "", "Don't ask again", Checked))
        Assert.Equal(MsgBoxResult.No, Result)
        Assert.True(Checked)
        Answer(Of frmMyMsgBox2)(Sub(F) Btn(F, "&Yes").PerformClick(), Sub() Result = MyMsgBox2("Go on?", MsgBoxStyle.YesNo))
        Assert.Equal(MsgBoxResult.Yes, Result)
    End Sub

    ''' <summary>The text viewer (frmMyMsgBox) opens with its loaded text, and nothing to undo back to an empty box.</summary>
    <Fact>
    Public Sub TextViewerOpensWithNothingToUndo()
        MyTextViewerString("Square 1" & vbCrLf & "Square 2", False, "Tips")
        Dim Box As frmMyMsgBox = Application.OpenForms.OfType(Of frmMyMsgBox).Last(Function(F) F.Text = "Tips")
        Try
            Assert.Contains("Square 2", Box.RichTextBox1.Text)
            Assert.False(Box.RichTextBox1.CanUndo)
        Finally
            Box.Close()
        End Try
    End Sub

    ''' <summary>A new font for the whole text of a rich-text box whose text is in two fonts; the user's selection stays.</summary>
    <Fact>
    Public Sub RtfFontChangeTakesTextInTwoFonts()
        Using Box As New RichTextBox With {.Text = "Square 1 Square 2"}
            Box.Select(0, 8)
            Box.SelectionFont = New Font("DejaVu Serif", 14, FontStyle.Bold)
            Box.Select(9, 6)
            RtfRoutX.RtfFontChange(Box, "DejaVu Sans Mono", 9)
            Assert.Equal({9, 6}, {Box.SelectionStart, Box.SelectionLength})
            Box.Select(12, 0)
            Assert.Equal("DejaVu Sans Mono", Box.SelectionFont.Name)
            Assert.Equal(9.0F, Box.SelectionFont.Size)
        End Using
    End Sub

    ''' <summary>Highlighting a range leaves the caret at the range's start, with nothing selected.</summary>
    <Fact>
    Public Sub RtfHighlightLeavesTheCaretAtTheRange()
        Using Box As New RichTextBox With {.Text = "Square 1 Square 2"}
            RtfRoutX.RtfHighlight(Box, Color.White, Color.Yellow, 9, 6, 1)
            Assert.Equal({9, 0}, {Box.SelectionStart, Box.SelectionLength})
        End Using
    End Sub

    <Fact>
    Public Sub BigEditReturnsEditedText()
        Dim Text As String = "before"
        Dim Modified As Boolean
        Dim Edit As Action = Sub() BigEditString("Notes", Text, -1, BigEditX.EnumBigEditIconIndex.ADD_NOTE, Modified, 16)
        Answer(Of frmBigEdit)(Sub(F)
                                  F.txtEdit.Text = "after"
                                  F.cmdOK.PerformClick()
                              End Sub, Edit)
        Assert.True(Modified)
        Assert.Equal("after", Text)
        Edit()
        Assert.False(Modified)
        Assert.Equal("after", Text)
    End Sub
End Class
