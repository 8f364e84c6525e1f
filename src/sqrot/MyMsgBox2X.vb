' Shows the program's own message box, frmMyMsgBox2, through several entry points that differ only
' in owner form, checkbox and icon source. Each function creates a new form, copies every argument
' onto it, shows it, reads back Ians (and the checkbox value where there is one), disposes it when
' modal, and returns the answer, or Cancel when an exception is caught and reported through
' ExceptionMessage. In the non-checkbox variants, bit 512 of OptionMaskTwo switches to a modeless
' Show, so the form is neither waited on nor disposed. ImageListForMsgBox is module-wide state
' filled once by ImageListForMsgBoxInitialize, which InitializeMmb2Me calls before writing an
' image into slot 0, the value of MMB2.ME. The ConfirmDelete and ConfirmClose helpers build
' caption and button texts, call MyMsgBox2Owner modally and return True only for Yes.
Namespace sqrot
Module MyMsgBox2X

    ' 12/10/2011 MAY BE USED IN MANY PROGRAMS. Alphabetize enum
    '            Alts added 1/25/2012
    '            Alts added 1/26/2012
    '            Custom alt added 2/08/2012
    '            Default ImageListForMsgbox via Me if passed or added after checking ImageList in program calling first
    '            Updated test icons in frmImageListForMsgBox 5/28/2012
    '            CloseWithoutConfirmExit added 2/17/2013
    '            ProgramVersion(80) 3/01/2013
    '            NONE and CUSTOM 3/06/2013
    '            RED_X 3/09/2013
    '            GREEN_CHECK 4/07/2013
    '            Passes a different id via custom image list since that is used to decide what custom image list to display. 
    '                         At this point 99 for ConfirmDelete 10/31/2013
    '          More enums 3/08/2014
    '           MMB2 enum from frmMyMsgBox2 so MyMsgBox2X calls can reference the enums 5/01/2014
    '           MMB2 enum from frmMyMsgBox2 so MyMsgBox2X calls can reference the enums 5/01/2014
    '           Moved ConfirmDelete and ConfirmDeleteOwner from Code1 to here 7/25/2014
    '           MMB2.EDIT_NAME 6/4/2015
    '           MMB2.EDIT      6/20/2016
    '           MMB2.DEBUG_WHITE_BACKGROUND 3/07/2017


    '-----------------------------------------------
    Friend Enum MMB2 As Integer
        ''' <summary>
        ''' CUSTOM is assigned only by the two custom icon functions, which also give the form a
        ''' CustomImageList and CustomIconId. The other functions take a fixed id from the caller or
        ''' the NONE default.
        ''' </summary>
        CUSTOM = -2 ' must set custom image id
        NONE = -1 ' frmImageListForMsgBox( 0 ) on Misc (*) was blank. Now blank is default. Items above 20 have to be updated in frmImageListForMsgBox, they are commented out.
        ''' <summary>
        ''' ME is 0, the same slot that InitializeMmb2Me overwrites in ImageListForMsgBox. The three
        ''' short wrappers below all pass this id.
        ''' </summary>
        [ME] = 0 ' Form1, Application, Excel, Me. PlayGreen
        MICROPHONE = 1 ' mike
        MUSIC = 2 ' note
        CALENDAR = 3
        DOCUMENT = 4 ' Document
        PRINTER = 5
        FIND = 6 ' find (*)
        HELP = 7 ' question mark icon with 3D box (*)
        SQUARE_SHEET = 8 ' two squares side by side
        LYRICS = 9
        DEFINITIONS = 10
        PROPERTIES = 11
        MSIE = 12
        REPORT = 13
        ROUND_SHEET = 14
        SPECTACLES = 15
        LAYERS = 16
        MACHETTE = 17
        DATABASE = 18
        ARTICLES = 19 ' two sheets
        DELETE_ROW = 20
        DEBUG = 21
        GEM = 22 ' Clean (*)
        STATISTICS = 23
        FIND_RECORD = 24
        DOWNLOAD_FROM_WEB = 25
        DELETE_RED_X = 26 ' Delete (*)
        CLEAR = 27
        VIEW_HTML = 28
        HELP_RED = 29
        CLEAR_ALL = 30
        FOLDER = 31
        CLOSE = 32
        [NEW] = 33 ' New (*)
        REPLACE = 34
        COPY = 35
        UPLOAD = 36
        PLAY_GREEN = 37
        RADIO_ON = 38
        RADIO_OFF = 39
        SAVE = 40
        REMOVE = 41
        DEBUG_WHITE_BACKGROUND = 42
        GREEN_CHECK = 43
        RED_X2 = 44
        EDIT_NAME = 45
        EDIT = 46
    End Enum

    ''' <summary>
    ''' Shared by every caller in the program. It stays Nothing until ImageListForMsgBoxInitialize
    ''' succeeds, so code that indexes it must run that routine first.
    ''' </summary>
    Public ImageListForMsgBox As ImageList

    ''' <summary>
    ''' Set only after the list has been taken, so a failed attempt leaves it False and the next
    ''' call tries again.
    ''' </summary>
    Private ImageListInitializedFlag As Boolean = False
    ''' <summary>
    ''' Each short wrapper passes one style, ProgramVersion(80) as the caption and MMB2.ME, and
    ''' discards the answer. MsgStr is ByRef but is only read.
    ''' </summary>
    Public Sub MyMsgBoxOk(ByRef MsgStr As String)
        MyMsgBox2NoReturn(MsgStr, MsgBoxStyle.OkOnly, ProgramVersion(80), MMB2.ME)
    End Sub
    '---------------------Subroutine---------------------
    Public Sub MyMsgBoxInfo(ByRef MsgStr As String)
        MyMsgBox2NoReturn(MsgStr, MsgBoxStyle.Information, ProgramVersion(80), MMB2.ME)
    End Sub
    '--------------------------End---------------------------------------

    '---------------------Subroutine---------------------
    Public Sub MyMsgBoxExclamation(ByRef MsgStr As String)
        MyMsgBox2NoReturn(MsgStr, MsgBoxStyle.Exclamation, ProgramVersion(80), MMB2.ME)
    End Sub
    '--------------------------End---------------------------------------

    '---------------------Subroutine---------------------
    Public Sub ImageListForMsgBoxInitialize()
        ' Once the flag is set, the list is not fetched again and later calls return at once.
        If ImageListInitializedFlag Then Exit Sub
        Try
            ' ImageList is a reference type, so this holds the same list object as the
            ' CaptionImageList of frmImageListForMsgBox's default instance. Changes made through
            ' ImageListForMsgBox act on that form's list.
            ImageListForMsgBox = frmImageListForMsgBox.CaptionImageList
            ImageListInitializedFlag = True
        Catch ex As Exception
            ' The error is reported and swallowed. ImageListForMsgBox keeps its previous value,
            ' which may be Nothing.
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '--------------------------End---------------------------------------

    '---------------------Subroutine---------------------
    Public Sub InitializeMmb2Me(ByVal Image1 As Image)
        Try
            ' Initialization runs first so that Images(0) has a list to write into. If it failed,
            ' the indexed assignment throws on Nothing and is reported below instead of reaching
            ' the caller.
            ImageListForMsgBoxInitialize()
            ' Slot 0 equals MMB2.ME, so Image1 becomes the image stored under the id the short
            ' wrappers pass.
            ImageListForMsgBox.Images(0) = Image1
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    '--------------------------End---------------------------------------

    'SPECIFY ICON ID BECAUSE ME.ICON MAY BE EMPTY. USE IMAGES FROM ANY PROGRAM.
    '---------------------Subroutine---------------------
    Public Sub MyMsgBox2NoReturn(ByVal MsgStr As String,
                                 Optional ByVal Flags As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                 Optional ByVal FormCaption As String = "",
                                 Optional ByVal CaptionIconId As MMB2 = MMB2.NONE,
                                 Optional ByVal OptionMaskOne As Short = 0,
                                 Optional ByVal OptionMaskTwo As Short = 0,
                                 Optional ByVal OptionMaskThree As Short = 0,
                                 Optional ByVal YesStr As String = "",
                                 Optional ByVal NoStr As String = "",
                                 Optional ByVal OkStr As String = "")

        ' The answer is dropped. Callers that need it call MyMsgBox2 directly.
        Dim Ians As MsgBoxResult = MyMsgBox2(MsgStr, Flags, FormCaption, CaptionIconId, OptionMaskOne, OptionMaskTwo, OptionMaskThree, YesStr, NoStr, OkStr)

    End Sub
    '--------------------------End---------------------------------------

    '---------------------Subroutine---------------------
    Public Sub MyMsgBox2OwnerNoReturn(ByVal OwnerForm As Form,
                                        ByVal MsgStr As String,
                                        Optional ByVal Flags As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                        Optional ByVal FormCaption As String = "",
                                        Optional ByVal CaptionIconId As MMB2 = MMB2.NONE,
                                        Optional ByVal OptionMaskOne As Short = 0,
                                        Optional ByVal OptionMaskTwo As Short = 0,
                                        Optional ByVal OptionMaskThree As Short = 0,
                                        Optional ByVal YesStr As String = "",
                                        Optional ByVal NoStr As String = "",
                                        Optional ByVal OkStr As String = "")

        ' Same as MyMsgBox2NoReturn, but through the owner-aware path, so the owner form is also
        ' brought to front after a modal box.
        Dim Ians As MsgBoxResult = MyMsgBox2Owner(OwnerForm, MsgStr, Flags, FormCaption, CaptionIconId, OptionMaskOne, OptionMaskTwo, OptionMaskThree, YesStr, NoStr, OkStr)

    End Sub
    '--------------------------End---------------------------------------

    '--------------------Function----------------------
    Public Function MyMsgBox2(ByVal MsgStr As String,
                              Optional ByVal Flags As MsgBoxStyle = MsgBoxStyle.OkOnly,
                              Optional ByVal FormCaption As String = "",
                              Optional ByVal CaptionIconId As MMB2 = MMB2.NONE,
                              Optional ByVal OptionMaskOne As Short = 0,
                              Optional ByVal OptionMaskTwo As Short = 0,
                              Optional ByVal OptionMaskThree As Short = 0,
                              Optional ByVal YesStr As String = "",
                              Optional ByVal NoStr As String = "",
                              Optional ByVal OkStr As String = "") As MsgBoxResult

        ' Starts as Cancel so that an exception raised before the form's answer is read still
        ' returns a defined value.
        Dim Ians As MsgBoxResult = MsgBoxResult.Cancel
        Try
            SplashScreenClose(1)

            ' Each call builds a fresh form, and every setting is copied in before it is shown.
            Dim frm As New frmMyMsgBox2
            With frm
                .CaptionIconId = CaptionIconId
                .MsgStr = MsgStr
                .FormCaption = FormCaption
                .Flags = Flags
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree
                .YesStr = YesStr
                .NoStr = NoStr
                .OkStr = OkStr

                ' Bit 512 of OptionMaskTwo selects a modeless box: Show returns at once, so the
                ' answer read below is taken before the user responds, and the form is not
                ' disposed. Example: 544 (512 Or 32) is modeless, while 32 alone is modal. Short
                ' And Integer is true for any nonzero result.
                If OptionMaskTwo And 512 Then
                    .Show()
                Else

                    ' Form.ActiveForm is the application's active form, or Nothing when none of
                    ' its forms is active. When present, it becomes the dialog's owner.
                    Dim Frm1 As Form = Form.ActiveForm
                    If Frm1 IsNot Nothing Then
                        Try
                            .ShowDialog(Frm1)
                        Catch ex As Exception
                            ' Error 91 is Visual Basic's "object variable not set" error. For it
                            ' the fallback is skipped and no box is shown. For any other error the
                            ' box is shown again without an owner.
                            If Err.Number = 91 Then
                                Exit Try
                            End If
                            .ShowDialog()
                        End Try
                    ' With no active form and a form already disposed, nothing is shown, and the
                    ' answer is whatever the disposed form still reports.
                    ElseIf .IsDisposed Then
                    Else
                        .ShowDialog()
                    End If
                End If
                ' On the modal paths this runs after ShowDialog returns, once the user has closed
                ' the box.
                Ians = .Ians
                ' Only a modal form is disposed here. A modeless one stays alive because it is
                ' still on screen.
                If (OptionMaskTwo And 512) = 0 Then .Dispose()
            End With
            frm = Nothing
            ' DoEvents processes pending window messages before control returns to the caller.
            DoEvents()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

        Return Ians
    End Function
    '--------------------------End---------------------------------------

    '--------------------Function----------------------
    Public Function MyMsgBox2Checkbox(ByVal MsgStr As String,
                                      ByVal Flags As MsgBoxStyle,
                                      ByVal FormCaption As String,
                                      ByVal CheckBoxCaption As String,
                                      ByRef CheckBoxValueFlag As Boolean,
                                      Optional ByVal CaptionIconId As MMB2 = MMB2.NONE,
                                      Optional ByVal OptionMaskOne As Short = 0,
                                      Optional ByVal OptionMaskTwo As Short = 0,
                                      Optional ByVal OptionMaskThree As Short = 0,
                                      Optional ByVal YesStr As String = "",
                                      Optional ByVal NoStr As String = "",
                                      Optional ByVal OkStr As String = "") As MsgBoxResult

        ' Unlike MyMsgBox2, this variant ignores bit 512 and is always modal with no owner. The
        ' ByRef checkbox result depends on that, because it is copied back only after ShowDialog
        ' returns.
        Try
            SplashScreenClose(1)

            Dim Ians As MsgBoxResult
            With New frmMyMsgBox2
                .CaptionIconId = CaptionIconId
                .MsgStr = MsgStr
                .FormCaption = FormCaption
                .Flags = Flags
                .CheckBoxCaption = CheckBoxCaption
                ' The caller's current value seeds the checkbox.
                .CheckBoxValueFlag = CheckBoxValueFlag
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree
                .YesStr = YesStr
                .NoStr = NoStr
                .OkStr = OkStr
                .ShowDialog()
                ' The caller's ByRef variable is written only after the box closes. If an
                ' exception is raised before this point, it keeps its original value.
                CheckBoxValueFlag = .CheckBoxValueFlag
                Ians = .Ians
                .Dispose()
            End With

            DoEvents()

            Return Ians
        Catch ex As Exception
            ExceptionMessage(ex, "")
            Return MsgBoxResult.Cancel
        End Try
    End Function
    '--------------------------End---------------------------------------

    '--------------------Function----------------------
    Public Function MyMsgBox2Owner(ByVal OwnerForm As Form,
                                   ByVal MsgStr As String,
                                   Optional ByVal Flags As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                   Optional ByVal FormCaption As String = "",
                                   Optional ByVal CaptionIconId As MMB2 = MMB2.NONE,
                                   Optional ByVal OptionMaskOne As Short = 0,
                                   Optional ByVal OptionMaskTwo As Short = 0,
                                   Optional ByVal OptionMaskThree As Short = 0,
                                   Optional ByVal YesStr As String = "",
                                   Optional ByVal NoStr As String = "",
                                   Optional ByVal OkStr As String = "") As MsgBoxResult
        Try
            SplashScreenClose(1)

            Dim Ians As MsgBoxResult
            With New frmMyMsgBox2
                .CaptionIconId = CaptionIconId
                .MsgStr = MsgStr
                .FormCaption = FormCaption
                .Flags = Flags
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree
                .YesStr = YesStr
                .NoStr = NoStr
                .OkStr = OkStr

                ' Same bit 512 rule as MyMsgBox2, but the owner is the form passed in rather than
                ' Form.ActiveForm.
                If OptionMaskTwo And 512 Then
                    If OwnerForm IsNot Nothing Then

                        ' If showing with an owner throws, the box is shown unowned instead. A
                        ' second failure reaches the outer handler, which returns Cancel.
                        Try
                            .Show(OwnerForm)
                        Catch
                            .Show()
                        End Try

                    Else
                        .Show()
                    End If
                Else
                    ' A Nothing owner skips straight to an unowned ShowDialog.
                    If OwnerForm IsNot Nothing Then
                        Try
                            .ShowDialog(OwnerForm)
                        Catch
                            .ShowDialog()
                        End Try
                    Else
                        .ShowDialog()
                    End If
                End If
                Ians = .Ians
                If (OptionMaskTwo And 512) = 0 Then .Dispose()
            End With

            ' After a modal box, OwnerFormBringToFront is called with the owner. For a modeless
            ' box it is skipped because the box is still open.
            If OptionMaskTwo And 512 Then
            Else
                OwnerFormBringToFront(OwnerForm)
            End If
            Return Ians

        Catch ex As Exception
            ExceptionMessage(ex, "")
            Return MsgBoxResult.Cancel
        End Try
    End Function
    '--------------------------End---------------------------------------

    '--------------------Function----------------------
    Public Function MyMsgBox2OwnerCheckbox(ByVal OwnerForm As Form,
                                   ByVal MsgStr As String,
                                   ByVal Flags As MsgBoxStyle,
                                   ByVal FormCaption As String,
                                   ByVal CheckBoxCaption As String,
                                   ByRef CheckBoxValueFlag As Boolean,
                                   Optional ByVal CaptionIconId As MMB2 = MMB2.NONE,
                                   Optional ByVal OptionMaskOne As Short = 0,
                                   Optional ByVal OptionMaskTwo As Short = 0,
                                   Optional ByVal OptionMaskThree As Short = 0,
                                   Optional ByVal YesStr As String = "",
                                   Optional ByVal NoStr As String = "",
                                   Optional ByVal OkStr As String = "") As MsgBoxResult
        Try
            SplashScreenClose(1)

            Dim Ians As MsgBoxResult
            With New frmMyMsgBox2
                .CaptionIconId = CaptionIconId
                .MsgStr = MsgStr
                .FormCaption = FormCaption
                .Flags = Flags
                .CheckBoxCaption = CheckBoxCaption
                .CheckBoxValueFlag = CheckBoxValueFlag
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree
                .YesStr = YesStr
                .NoStr = NoStr
                .OkStr = OkStr
                ' Always modal with the given owner, whatever OptionMaskTwo holds, and with no
                ' unowned fallback. A throw here goes to the handler, which returns Cancel and
                ' leaves CheckBoxValueFlag unchanged.
                .ShowDialog(OwnerForm)
                CheckBoxValueFlag = .CheckBoxValueFlag
                Ians = .Ians
                .Dispose()
            End With

            ' The bring-to-front step still follows bit 512, even though this box is always modal.
            ' Passing 512 here only skips that step.
            If OptionMaskTwo And 512 Then
            Else
                OwnerFormBringToFront(OwnerForm)
            End If

            Return Ians
        Catch ex As Exception
            ExceptionMessage(ex, "")
            Return MsgBoxResult.Cancel
        End Try
    End Function
    '--------------------------End---------------------------------------

    '--------------------Function----------------------
    Public Function MyMsgBox2WithCustomIcon(ByVal MsgStr As String,
                                            ByVal Flags As MsgBoxStyle,
                                            ByVal FormCaption As String,
                                            ByVal CustomImageList As ImageList,
                                            ByVal CustomIconId As Integer,
                                            Optional ByVal OptionMaskOne As Short = 0,
                                            Optional ByVal OptionMaskTwo As Short = 0,
                                            Optional ByVal OptionMaskThree As Short = 0,
                                            Optional ByVal YesStr As String = "",
                                            Optional ByVal NoStr As String = "",
                                            Optional ByVal OkStr As String = "") As MsgBoxResult
        Try
            SplashScreenClose(1)

            Dim Ians As MsgBoxResult
            With New frmMyMsgBox2
                ' CaptionIconId is forced to CUSTOM so the form receives the caller's
                ' CustomImageList and CustomIconId. The caller cannot choose an MMB2 id here.
                .CaptionIconId = MMB2.CUSTOM
                .CustomImageList = CustomImageList
                .CustomIconId = CustomIconId
                .MsgStr = MsgStr
                .FormCaption = FormCaption
                .Flags = Flags
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree
                .YesStr = YesStr
                .NoStr = NoStr
                .OkStr = OkStr

                ' Neither path has an owner, and there is no bring-to-front step afterwards.
                If OptionMaskTwo And 512 Then
                    .Show()
                Else
                    .ShowDialog()
                End If
                Ians = .Ians
                If (OptionMaskTwo And 512) = 0 Then .Dispose()
            End With

            DoEvents()
            Return Ians
        Catch ex As Exception
            ExceptionMessage(ex, "")
            Return MsgBoxResult.Cancel
        End Try
    End Function
    '--------------------------End---------------------------------------

    '--------------------Function----------------------
    Public Function MyMsgBox2WithCustomIconOwner(ByVal OwnerForm As Form,
                                                 ByVal MsgStr As String,
                                                  ByVal Flags As MsgBoxStyle,
                                                  ByVal FormCaption As String,
                                                  ByVal CustomImageList As ImageList,
                                                  ByVal CustomIconId As Integer,
                                                  Optional ByVal OptionMaskOne As Short = 0,
                                                  Optional ByVal OptionMaskTwo As Short = 0,
                                                  Optional ByVal OptionMaskThree As Short = 0,
                                                  Optional ByVal YesStr As String = "",
                                                  Optional ByVal NoStr As String = "",
                                                  Optional ByVal OkStr As String = "") As MsgBoxResult
        Try
            SplashScreenClose(1)

            Dim Ians As MsgBoxResult
            With New frmMyMsgBox2
                .CaptionIconId = MMB2.CUSTOM
                .CustomImageList = CustomImageList
                .CustomIconId = CustomIconId
                .MsgStr = MsgStr
                .FormCaption = FormCaption
                .Flags = Flags
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree
                .YesStr = YesStr
                .NoStr = NoStr
                .OkStr = OkStr

                ' The owner is used directly, with no unowned fallback, so a failure to show goes
                ' straight to the handler and returns Cancel.
                If OptionMaskTwo And 512 Then
                    .Show(OwnerForm)
                Else
                    .ShowDialog(OwnerForm)
                End If
                Ians = .Ians
                If (OptionMaskTwo And 512) = 0 Then .Dispose()
            End With

            If OptionMaskTwo And 512 Then
            Else
                OwnerFormBringToFront(OwnerForm)
            End If

            Return Ians
        Catch ex As Exception
            ExceptionMessage(ex, "")
            Return MsgBoxResult.Cancel
        End Try
    End Function
    '--------------------------End---------------------------------------

    '--------------------Function----------------------
    Public Function ConfirmDelete(ByVal MsgStr As String,
                           Optional ByVal CaptionIconId As MMB2 = MMB2.NONE,
                           Optional ByVal MsgBoxOptionMask As Short = 512,
                           Optional ByVal WhatStr As String = "",
                           Optional ByVal OptionMask As Short = 0,
                           Optional ByVal YesCaption As String = "") As Boolean
        Try
            ' Example: OptionMask 0 with WhatStr "Photo" gives the caption "Confirm Delete Photo"
            ' and the button "Delete Photo". OptionMask 1 gives the caption "Confirm Send to
            ' Recycle Bin Photo", and the button stays "Recycle File".
            Dim CaptionStr As String = "Confirm Delete"

            Dim ButtonYesCaption As String = "Delete File"
            If OptionMask And 1 Then
                CaptionStr = "Confirm Send to Recycle Bin"
                ButtonYesCaption = "Recycle File"
            End If
            ' Bit 64 shortens the button to "Delete". A non-empty WhatStr with bit 1 clear then
            ' replaces it with "Delete " & WhatStr.
            If OptionMask And 64 Then
                ButtonYesCaption = "Delete"
            End If
            ' WhatStr and YesCaption must not be Nothing. Calling .Length on Nothing throws, and
            ' the handler then returns False.
            If WhatStr.Length > 0 Then
                CaptionStr = CaptionStr & " " & WhatStr
                If (OptionMask And 1) = 0 Then
                    ButtonYesCaption = "Delete " & WhatStr
                End If
            End If

            ' Applied last, so a non-empty YesCaption overrides every text built above.
            If YesCaption.Length > 0 Then
                ButtonYesCaption = YesCaption
            End If

            ' The active form becomes the owner. MsgBoxOptionMask lands in OptionMaskOne and
            ' OptionMaskTwo is 0, so bit 512 never reaches the modal test and the box is modal,
            ' which the Yes check relies on. The style is 4 + 32 + 256 = 292, which makes the
            ' second button, labelled Cancel, the default.
            Dim Ians As MsgBoxResult = MyMsgBox2Owner(Form.ActiveForm, MsgStr, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2,
                        CaptionStr,
                        CaptionIconId,
                        MsgBoxOptionMask,
                        0,
                        0,
                        ButtonYesCaption,
                        "Cancel")
            ' Only an explicit Yes counts. No, a closed box and any caught error all give False.
            Return Ians = MsgBoxResult.Yes
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return False
    End Function

    '--------------------Function----------------------
    Public Function ConfirmDeleteOwner(ByVal OwnerForm As Form,
                               ByVal MsgStr As String,
                               Optional ByVal CaptionIconId As MMB2 = MMB2.NONE,
                               Optional ByVal OptionMaskOne As Short = 512,
                               Optional ByVal WhatStr As String = "",
                               Optional ByVal OptionMask As Short = 0,
                               Optional ByVal YesCaption As String = "") As Boolean
        Try
            Dim CaptionStr As String = "Confirm Delete"
            Dim ButtonYesCaption As String = "Delete File"
            If OptionMask And 1 Then
                CaptionStr = "Confirm Send to Recycle Bin"
                ButtonYesCaption = "Recycle File"
            End If
            If OptionMask And 64 Then
                ButtonYesCaption = "Delete"
            End If
            ' Unlike ConfirmDelete, YesCaption is applied before WhatStr here. With a non-empty
            ' WhatStr and bit 1 clear, the button reads "Delete " & WhatStr whatever YesCaption
            ' holds.
            If YesCaption.Length > 0 Then
                ButtonYesCaption = YesCaption
            End If
            If WhatStr.Length > 0 Then
                CaptionStr = CaptionStr & " " & WhatStr
                If (OptionMask And 1) = 0 Then
                    ButtonYesCaption = "Delete " & WhatStr
                End If
            End If

            ' YesNo Or Question is 4 + 32 = 36.
            Dim style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
            ' OkOnly is 0, so OR-ing it changes nothing. Bit 2's only effect is to leave out
            ' DefaultButton2, so the first (delete) button is the default. Example: style 36 with
            ' bit 2 set, 292 without.
            If OptionMask And 2 Then
                style = style Or MsgBoxStyle.OkOnly
            Else
                style = style Or MsgBoxStyle.DefaultButton2
            End If
            ' OptionMaskTwo is 32, so bit 512 is clear and the box is modal. The 32 is passed
            ' unchanged to frmMyMsgBox2.
            Dim ians As MsgBoxResult = MyMsgBox2Owner(OwnerForm, MsgStr, style,
                                                      CaptionStr,
                                                      CaptionIconId,
                                                      OptionMaskOne,
                                                      32,
                                                      0,
                                                      ButtonYesCaption,
                                                      "Cancel")
            Return ians = MsgBoxResult.Yes
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return False
    End Function
    '--------------------------End---------------------------------------
    Public Function ConfirmCloseOwner(ByVal OwnerForm As Form,
                              ByVal MsgStr As String,
                               Optional ByVal CaptionIconId As MMB2 = MMB2.NONE,
                               Optional ByVal OptionMaskOne As Short = 512,
                               Optional ByVal WhatStr As String = "") As Boolean
        Try
            ' Trim removes the trailing space when WhatStr is empty: "" gives "Confirm Close", and
            ' "Report" gives "Confirm Close Report". The Yes button text "Close " & WhatStr is
            ' trimmed the same way.
            Dim CaptionStr As String = ("Confirm Close " & WhatStr).Trim

            ' OptionMaskTwo is 8192, which has bit 512 clear, so the box is modal and the Yes test
            ' below is meaningful. The style is 292, so Cancel is the default button.
            Dim ians As MsgBoxResult = MyMsgBox2Owner(OwnerForm, MsgStr, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, CaptionStr,
                                                      CaptionIconId,
                                                      OptionMaskOne,
                                                      8192,
                                                      0,
                                                      ("Close " & WhatStr).Trim,
                                                      "Cancel")
            ' True only for Yes. Cancel and caught errors give False.
            Return ians = MsgBoxResult.Yes
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
        Return False
    End Function
    '--------------------------End---------------------------------------

End Module
End Namespace
