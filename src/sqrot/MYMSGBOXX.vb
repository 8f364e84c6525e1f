Namespace sqrot
Module MYMSGBOXX

    Dim MyMsgBoxDefaultOutputFolder As String = String.Empty

#Region "Enums"
    Public Enum MyMsgboxButtonIdEnum As Integer
        CFS = 1
        Edit = 2
        Yes = 3
        No = 4
        Close = 5
        Ok = 6
        DebugOff = 7
        Abort = 8

        ''' <summary>
        ''' This value is the upper bound of the button arrays below. They therefore hold 9 entries,
        ''' and entry 0 is never set by MyMsgBoxButtonCLearAll. A new button id above 8 needs this
        ''' raised too, or MyMsgBoxButtonSet will go out of range.
        ''' </summary>
        LAST_ITEM_INDEX = 8

    End Enum

    Public Enum MyMsgboxResponseEnum As Integer
        ''' <summary>
        ''' These first three values equal the MsgBoxResult values, so callers can compare against
        ''' either enum. The custom values below lie far outside the MsgBoxResult range and cannot
        ''' collide with it.
        ''' </summary>
        ABORT = MsgBoxResult.Abort
        YES = MsgBoxResult.Yes
        NO = MsgBoxResult.No

        ' These enums aren't actually used in VDC, because VDC had no need for
        ' a 3 button msgbox message, but were added for completeness
        CFS = 5555                ' Display to viewer
        RE_EDIT = 4444            ' Continue edit
        EDIT_ANOTHER = 3333       ' Edit another element
        NEW_DANCE = 6666          ' Add another dance

    End Enum

#End Region


#Region "Interlude - module variables used in the following routines"


    ' Button text is used if button text has been specifed
    Public MyMsgBoxButtonText(MyMsgboxButtonIdEnum.LAST_ITEM_INDEX) As String

    ' Button width is used if has been specified
    Public MyMsgBoxButtonWidth(MyMsgboxButtonIdEnum.LAST_ITEM_INDEX) As Integer

#End Region

#Region "MyMsgBox"

#Region "MyMsgBox"

    ''' <summary>
    ''' Builds one message window centred without an owner. OptionMaskOne bit 1 makes it non-modal
    ''' and bit 2 allows a modal fallback. The result comes back in MyIans only when the window runs
    ''' modally.
    ''' </summary>
    Public Sub MyMsgBox(ByVal Width As Integer, ByVal Height As Integer, ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal TitleStr As String, ByVal HeaderStr As String, ByVal MsgStr As String, ByVal PromptStr As String, ByRef MyIans As MyMsgboxResponseEnum, ByVal OptionMaskOne As Short, ByVal OptionMaskTwo As Short, Optional ByVal OptionMaskThree As Short = 0)

        Dim ShowFlag As Boolean
        Dim myfrmMyMsgBox As frmMyMsgBox

        Try
            ' Instantiate a form object
            myfrmMyMsgBox = New frmMyMsgBox()
            With myfrmMyMsgBox

                ' Both centres are -1 because this variant computes no owner position. The Owner
                ' variants always pass real coordinates here.
                .OwnerXCen = -1
                .OwnerYCen = -1


                ' Set the form level caption icon 
                .CaptionIconId = Mmb2IconId

                ' Set the message window width
                .DesiredWidth = Width
                .DesiredHeight = Height

                ' Set the window title string
                .FormCaption = TitleStr

                ' Set my various other strings - header, message, prompt
                .HeaderStr = HeaderStr
                .PromptStr = PromptStr
                .MessageStr = MsgStr

                ' Set the button, color, etc options
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree

                ' The folder is copied when the window is created. A later MyMsgBoxSetOutputFolder
                ' call has no effect on windows that are already open.
                .OutputFolder = MyMsgBoxDefaultOutputFolder
            End With

            ' Bit 1 of OptionMaskOne asks for a non-modal window. If Show throws, bit 2 allows a
            ' modal retry, but only when the window never became visible. Without bit 2, a failed
            ' Show leaves nothing on screen and MyIans unchanged.
            ShowFlag = (OptionMaskOne And 1) <> 0
            If (ShowFlag = True) Then
                Try
                    myfrmMyMsgBox.Show()
                Catch ex As Exception
                    If ((OptionMaskOne And 2) <> 0) Then
                        If (myfrmMyMsgBox.Visible = False) Then ShowFlag = False
                    End If
                End Try
            End If

            ' Only the modal path writes MyIans. A non-modal window returns at once, so the
            ' caller's variable keeps whatever value it had. An exception caught below also leaves
            ' it untouched.
            If (ShowFlag = False) Then

                ' Mark it as a modal form
                myfrmMyMsgBox.OptionMaskOne = CShort(myfrmMyMsgBox.OptionMaskOne Or 8)

                ' Show it as modal
                myfrmMyMsgBox.ShowDialog()

                ' Send the result back
                MyIans = myfrmMyMsgBox.MyMsgBoxReturnVal

                ' ShowDialog has returned by this point, so the result is read before Close.
                myfrmMyMsgBox.Close()

            End If

            ' This drops only the local reference. A window opened with Show stays open and is
            ' still held by Windows Forms until the user closes it.
            myfrmMyMsgBox = Nothing
            VdcMisc.ApplicationSetFocus("")


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub


    ''' <summary>
    ''' This is the same as MyMsgBox except that RegistryHeader is also passed to the window.
    ''' </summary>
    Public Sub MyMsgBoxWithRegistry(ByVal Width As Integer, ByVal Height As Integer, ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal TitleStr As String, ByVal HeaderStr As String, ByVal MsgStr As String, ByVal PromptStr As String, ByRef MyIans As MyMsgboxResponseEnum, ByVal RegistryHeader As String, ByVal OptionMaskOne As Short, ByVal OptionMaskTwo As Short, Optional ByVal OptionMaskThree As Short = 0)

        Dim ShowFlag As Boolean
        Dim myfrmMyMsgBox As frmMyMsgBox

        Try
            ' Instantiate a form object
            myfrmMyMsgBox = New frmMyMsgBox()
            With myfrmMyMsgBox

                .OwnerXCen = -1
                .OwnerYCen = -1


                ' Set the form level caption icon 
                .CaptionIconId = Mmb2IconId

                ' Set the message window width
                .DesiredWidth = Width
                .DesiredHeight = Height

                ' Set the window title string
                .FormCaption = TitleStr

                ' Set my various other strings - header, message, prompt
                .HeaderStr = HeaderStr
                .PromptStr = PromptStr
                .MessageStr = MsgStr

                ' Set the button, color, etc options
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree

                .OutputFolder = MyMsgBoxDefaultOutputFolder

                .RegistryHeader = RegistryHeader

            End With

            ShowFlag = (OptionMaskOne And 1) <> 0
            If (ShowFlag = True) Then
                Try
                    myfrmMyMsgBox.Show()
                Catch ex As Exception
                    If ((OptionMaskOne And 2) <> 0) Then
                        If (myfrmMyMsgBox.Visible = False) Then ShowFlag = False
                    End If
                End Try
            End If

            If (ShowFlag = False) Then

                ' Mark it as a modal form
                myfrmMyMsgBox.OptionMaskOne = CShort(myfrmMyMsgBox.OptionMaskOne Or 8)

                ' Show it as modal
                myfrmMyMsgBox.ShowDialog()

                ' Send the result back
                MyIans = myfrmMyMsgBox.MyMsgBoxReturnVal

                myfrmMyMsgBox.Close()

            End If

            myfrmMyMsgBox = Nothing
            VdcMisc.ApplicationSetFocus("")


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub

#End Region

#Region "MyMsgBoxOwner"

    ''' <summary>
    ''' Like MyMsgBox, but the window is centred on OwnerForm, or on screen 1 when OwnerForm is
    ''' Nothing. The window is attached to the owner as an MDI child or an owned form, depending on
    ''' OptionMaskThree.
    ''' </summary>
    Public Sub MyMsgBoxOwner(ByVal OwnerForm As System.Windows.Forms.Form, ByVal Width As Integer, ByVal Height As Integer, ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal TitleStr As String, ByVal HeaderStr As String, ByVal MsgStr As String, ByVal PromptStr As String, ByRef MyIans As MyMsgboxResponseEnum, ByVal OptionMaskOne As Short, ByVal OptionMaskTwo As Short, Optional ByVal OptionMaskThree As Short = 0)

        Dim Mdi As Boolean
        Dim W As Integer
        Dim H As Integer
        Dim xCen As Integer
        Dim yCen As Integer
        Dim ShowFlag As Boolean
        Dim myfrmMyMsgBox As frmMyMsgBox

        Try

            ' If this option is set and I have an owner, return yes or no for MDI
            Mdi = False
            ' MDI placement needs three things: bit 2 of OptionMaskThree, a non-modal request (bit
            ' 1 of OptionMaskOne), and an owner that is an MDI container. An ordinary owner form
            ' with that bit set still falls through to the plain Owner branch below.
            If ((OptionMaskThree And 2) <> 0) AndAlso ((OptionMaskOne And 1) <> 0) Then
                If (OwnerForm IsNot Nothing) Then
                    If (OwnerForm.IsMdiContainer = True) Then
                        Mdi = True
                    End If
                End If
            End If

            xCen = 0
            yCen = 0

            If (OwnerForm IsNot Nothing) Then
                Try
                    With OwnerForm
                        ' The owner's centre uses integer division. For example, Left 100 and
                        ' Width 801 give 100 + 400 = 500.
                        xCen = .Left + .Width \ 2
                        yCen = .Top + .Height \ 2

                        ' If this is an MDI Child, get the MDI parent's center coordinates
                        If (.IsMdiChild = True) Then
                            With .MdiParent
                                xCen = xCen + .Left
                                yCen = yCen + .Top
                            End With
                        End If
                    End With
                Catch ex As Exception
                    ' Do nothing - just plunder ahead
                End Try
            Else
                ' Return coordinates for full screen for the given screen number
                Call SystemMetricsX.ScreenGetDimensions(xCen, yCen, W, H, 1)
                xCen = xCen + (W \ 2)
                yCen = yCen + (H \ 2)
            End If

            ' Instantiate a form object
            myfrmMyMsgBox = New frmMyMsgBox()
            With myfrmMyMsgBox

                .OwnerXCen = xCen
                .OwnerYCen = yCen


                ' Set the form level caption icon 
                .CaptionIconId = Mmb2IconId

                ' Set the message window width
                .DesiredWidth = Width
                .DesiredHeight = Height

                ' Set the window title string
                .FormCaption = TitleStr

                ' Set my various other strings - header, message, prompt
                .HeaderStr = HeaderStr
                .PromptStr = PromptStr
                .MessageStr = MsgStr

                ' Set the button, color, etc options
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree

                .OutputFolder = MyMsgBoxDefaultOutputFolder
                ' Set the owners
                If (Mdi = True) Then
                    ' DO THIS FIRST - MDI will blow if we try to set Owner and MdiParent simultaneously
                    .MdiParent = OwnerForm
                ElseIf ((OptionMaskThree And 8) = 0) Then
                    .Owner = OwnerForm
                End If


            End With


            ShowFlag = (OptionMaskOne And 1) <> 0
            If (ShowFlag = True) Then
                Try
                    myfrmMyMsgBox.Show()

                    ' If display synchronously, bring to front
                    If (Mdi = True) Then
                        ' DO THIS AFTER - MDI will blow if we try to set Owner and MdiParent simultaneously
                        myfrmMyMsgBox.BringToFront()
                        MdiChildMakeVisible(myfrmMyMsgBox)
                    End If

                Catch ex As Exception
                    If ((OptionMaskOne And 2) <> 0) Then
                        If (myfrmMyMsgBox.Visible = False) Then ShowFlag = False
                    End If
                End Try
            End If

            If (ShowFlag = False) Then

                ' Mark it as a modal form
                myfrmMyMsgBox.OptionMaskOne = CShort(myfrmMyMsgBox.OptionMaskOne Or 8)

                ' Show it as modal
                myfrmMyMsgBox.ShowDialog()

                ' Send the result back
                MyIans = myfrmMyMsgBox.MyMsgBoxReturnVal

                myfrmMyMsgBox.Close()
                ' The owner is brought back to the front only after a modal box. A non-modal box
                ' leaves focus wherever Show put it.
                OwnerFormBringToFront(OwnerForm)

            End If

            myfrmMyMsgBox = Nothing
            VdcMisc.ApplicationSetFocus("")

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub


#End Region

#Region "MyMsgBoxOwner"

    ''' <summary>
    ''' This is the same as MyMsgBoxOwner except that RegistryHeader is also passed to the window.
    ''' </summary>
    Public Sub MyMsgBoxWithRegistryOwner(ByVal OwnerForm As System.Windows.Forms.Form, ByVal Width As Integer, ByVal Height As Integer, ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal TitleStr As String, ByVal HeaderStr As String, ByVal MsgStr As String, ByVal PromptStr As String, ByRef MyIans As MyMsgboxResponseEnum, ByVal RegistryHeader As String, ByVal OptionMaskOne As Short, ByVal OptionMaskTwo As Short, Optional ByVal OptionMaskThree As Short = 0)

        Dim Mdi As Boolean
        Dim W As Integer
        Dim H As Integer
        Dim xCen As Integer
        Dim yCen As Integer
        Dim ShowFlag As Boolean
        Dim myfrmMyMsgBox As frmMyMsgBox

        Try

            ' If this option is set and I have an owner, return yes or no for MDI
            Mdi = False
            If ((OptionMaskThree And 2) <> 0) AndAlso ((OptionMaskOne And 1) <> 0) Then
                If (OwnerForm IsNot Nothing) Then
                    If (OwnerForm.IsMdiContainer = True) Then
                        Mdi = True
                    End If
                End If
            End If

            xCen = 0
            yCen = 0

            If (OwnerForm IsNot Nothing) Then
                Try
                    With OwnerForm
                        xCen = .Left + .Width \ 2
                        yCen = .Top + .Height \ 2

                        ' If this is an MDI Child, get the MDI parent's center coordinates
                        If (.IsMdiChild = True) Then
                            With .MdiParent
                                xCen = xCen + .Left
                                yCen = yCen + .Top
                            End With
                        End If
                    End With
                Catch ex As Exception
                    ' Do nothing - just plunder ahead
                End Try
            Else
                ' Return coordinates for full screen for the given screen number
                Call SystemMetricsX.ScreenGetDimensions(xCen, yCen, W, H, 1)
                xCen = xCen + (W \ 2)
                yCen = yCen + (H \ 2)
            End If

            ' Instantiate a form object
            myfrmMyMsgBox = New frmMyMsgBox()
            With myfrmMyMsgBox

                .OwnerXCen = xCen
                .OwnerYCen = yCen


                ' Set the form level caption icon 
                .CaptionIconId = Mmb2IconId

                ' Set the message window width
                .DesiredWidth = Width
                .DesiredHeight = Height

                ' Set the window title string
                .FormCaption = TitleStr

                ' Set my various other strings - header, message, prompt
                .HeaderStr = HeaderStr
                .PromptStr = PromptStr
                .MessageStr = MsgStr

                ' Set the button, color, etc options
                .OptionMaskOne = OptionMaskOne
                .OptionMaskTwo = OptionMaskTwo
                .OptionMaskThree = OptionMaskThree

                .OutputFolder = MyMsgBoxDefaultOutputFolder

                .RegistryHeader = RegistryHeader

                ' Set the owners
                If (Mdi = True) Then
                    ' DO THIS FIRST - MDI will blow if we try to set Owner and MdiParent simultaneously
                    .MdiParent = OwnerForm
                ElseIf ((OptionMaskThree And 8) = 0) Then
                    .Owner = OwnerForm
                End If

            End With

            ShowFlag = (OptionMaskOne And 1) <> 0
            If (ShowFlag = True) Then
                Try
                    myfrmMyMsgBox.Show()

                    ' If display synchronously, bring to front
                    If (Mdi = True) Then
                        ' DO THIS AFTER - MDI will blow if we try to set Owner and MdiParent simultaneously
                        myfrmMyMsgBox.BringToFront()
                        MdiChildMakeVisible(myfrmMyMsgBox)
                    End If

                Catch ex As Exception
                    If ((OptionMaskOne And 2) <> 0) Then
                        If (myfrmMyMsgBox.Visible = False) Then ShowFlag = False
                    End If
                End Try
            End If

            If (ShowFlag = False) Then

                ' Mark it as a modal form
                myfrmMyMsgBox.OptionMaskOne = CShort(myfrmMyMsgBox.OptionMaskOne Or 8)

                ' Show it as modal
                myfrmMyMsgBox.ShowDialog()

                ' Send the result back
                MyIans = myfrmMyMsgBox.MyMsgBoxReturnVal

                myfrmMyMsgBox.Close()
                OwnerFormBringToFront(OwnerForm)

            End If

            myfrmMyMsgBox = Nothing
            VdcMisc.ApplicationSetFocus("")


        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try


    End Sub
#End Region

#Region "DefaultOutputFolder"

    ''' <summary>
    ''' Both Nothing and "" are stored as String.Empty, so the stored folder is never Nothing.
    ''' </summary>
    Public Sub MyMsgBoxSetOutputFolder(ByVal OutputFolder As String)

        ' If the folder define is not found or is left blank, write to program's
        ' current folder
        If (String.IsNullOrEmpty(OutputFolder) = True) Then
            MyMsgBoxDefaultOutputFolder = String.Empty
        Else
            MyMsgBoxDefaultOutputFolder = OutputFolder
        End If


    End Sub

#End Region


#End Region

#Region "MyTextView"


    ''' <summary>
    ''' Shows MsgStr in a document-icon window with no header or prompt. The response is discarded,
    ''' so this suits display only.
    ''' </summary>
    Public Sub MyTextViewerString(ByVal MsgStr As String, Optional ByVal ModalFlag As Boolean = True, Optional ByVal TitleStr As String = "")
        Dim MyResponse As MyMsgboxResponseEnum
        Dim OptionMask As Short

        If (ModalFlag = True) Then
            ' 4099 is 4096 plus bits 1 and 2: non-modal, with a modal fallback if Show fails. 4096
            ' has bit 1 clear, so it always goes straight to ShowDialog.
            OptionMask = 4096
        Else
            OptionMask = 4099
        End If

        ' -1 is passed for both width and height. Width and height given by the caller are only
        ' possible through MyTextViewer.
        MyMsgBox(-1, -1, MyMsgBox2X.MMB2.DOCUMENT, TitleStr, "", MsgStr, "", MyResponse, OptionMask, 0, 0)
    End Sub


    Public Sub MyTextViewerStringOwner(ByVal OwnerForm As System.Windows.Forms.Form, ByVal MsgStr As String, Optional ByVal ModalFlag As Boolean = True, Optional ByVal TitleStr As String = "")
        Dim MyResponse As MyMsgboxResponseEnum
        Dim OptionMask As Short

        If (ModalFlag = True) Then
            OptionMask = 4096
        Else
            OptionMask = 4099
        End If

        MyMsgBoxOwner(OwnerForm, -1, -1, MyMsgBox2X.MMB2.DOCUMENT, TitleStr, "", MsgStr, "", MyResponse, OptionMask, 0, 0)
    End Sub
#End Region

#Region "MyTextViewer"


#Region "MyTextViewer"

    ''' <summary>
    ''' This wraps MyMsgBox and throws away the response. All three option masks default to 0, which
    ''' clears bit 1, so by default the window is modal.
    ''' </summary>
    Public Sub MyTextViewer(ByVal Width As Integer, ByVal Height As Integer, ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal TitleStr As String, ByVal HeaderStr As String, ByVal MsgStr As String, ByVal PromptStr As String, Optional ByVal OptionMaskOne As Short = 0, Optional ByVal OptionMaskTwo As Short = 0, Optional ByVal OptionMaskThree As Short = 0)
        Dim MyResponse As MyMsgboxResponseEnum

        MyMsgBox(Width, Height, Mmb2IconId, TitleStr, HeaderStr, MsgStr, PromptStr, MyResponse, OptionMaskOne, OptionMaskTwo, OptionMaskThree)
    End Sub


    Public Sub MyTextViewerOwner(ByVal OwnerForm As System.Windows.Forms.Form, ByVal Width As Integer, ByVal Height As Integer, ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal TitleStr As String, ByVal HeaderStr As String, ByVal MsgStr As String, ByVal PromptStr As String, ByVal OptionMaskOne As Short, ByVal OptionMaskTwo As Short, Optional ByVal OptionMaskThree As Short = 0)
        Dim MyResponse As MyMsgboxResponseEnum

        MyMsgBoxOwner(OwnerForm, Width, Height, Mmb2IconId, TitleStr, HeaderStr, MsgStr, PromptStr, MyResponse, OptionMaskOne, OptionMaskTwo, OptionMaskThree)
    End Sub

    Public Sub MyTextViewerWithRegistryOwner(ByVal OwnerForm As System.Windows.Forms.Form, ByVal Width As Integer, ByVal Height As Integer, ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal TitleStr As String, ByVal HeaderStr As String, ByVal MsgStr As String, ByVal PromptStr As String, ByVal RegistryHeader As String, ByVal OptionMaskOne As Short, ByVal OptionMaskTwo As Short, Optional ByVal OptionMaskThree As Short = 0)
        Dim MyResponse As MyMsgboxResponseEnum

        MyMsgBoxWithRegistryOwner(OwnerForm, Width, Height, Mmb2IconId, TitleStr, HeaderStr, MsgStr, PromptStr, MyResponse, RegistryHeader, OptionMaskOne, OptionMaskTwo, OptionMaskThree)
    End Sub

    Public Sub MyTextViewerWithRegistry(ByVal Width As Integer, ByVal Height As Integer, ByVal Mmb2IconId As MyMsgBox2X.MMB2, ByVal TitleStr As String, ByVal HeaderStr As String, ByVal MsgStr As String, ByVal PromptStr As String, ByVal RegistryHeader As String, ByVal OptionMaskOne As Short, ByVal OptionMaskTwo As Short, Optional ByVal OptionMaskThree As Short = 0)
        Dim MyResponse As MyMsgboxResponseEnum

        MyMsgBoxWithRegistry(Width, Height, Mmb2IconId, TitleStr, HeaderStr, MsgStr, PromptStr, MyResponse, RegistryHeader, OptionMaskOne, OptionMaskTwo, OptionMaskThree)
    End Sub

#End Region

#End Region

#Region "MyMsgBox Button manipulators"

    ''' <summary>
    ''' The caption and width are stored module-wide. They apply to every later box until changed or
    ''' cleared. An index outside 0..8 throws, and the error is reported through ExceptionMessage
    ''' rather than to the caller.
    ''' </summary>
    Public Sub MyMsgBoxButtonSet(ByVal ButtonIndex As MyMsgboxButtonIdEnum, ByVal ButtonCaption As String, Optional ByVal ButtonWidth As Integer = 0)

        Try

            ' Add to my button specs array
            MyMsgBoxButtonText(ButtonIndex) = ButtonCaption
            MyMsgBoxButtonWidth(ButtonIndex) = ButtonWidth

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

    Public Sub MyMsgBoxButtonCLearAll()

        Dim i As Integer

        Try
            ' The loop starts at CFS (1), matching the button ids. Entry 0 of both arrays is left
            ' as it was.
            For i = MyMsgboxButtonIdEnum.CFS To MyMsgboxButtonIdEnum.LAST_ITEM_INDEX
                MyMsgBoxButtonText(i) = String.Empty
                MyMsgBoxButtonWidth(i) = 0
            Next i
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region
End Module
End Namespace
