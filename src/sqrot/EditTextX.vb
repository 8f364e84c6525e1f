Namespace sqrot
Module EditTextX
    '****************************************************************************
    '*  Module: EditText.vb
    '*  Contents:
    '*      EnumEditTextIconIndex
    '*      EditTextOwner
    '*      EditText
    '*      EditTextWithLeftTop
    '*  Version: 7.30
    '*  modified 5.50:
    '*      added EnumEditTextIconIndex.NONE
    '*          removed EnumEditTextIconIndex.INFO
    '*      EditTextOwner: initialize FormCenterFlag property
    '*==========================================================================
    '*
    '*  Modified 7.30
    '*      EditText: calculate the position of the dialog around
    '*          ActiveForm
    '****************************************************************************
#Region "macro EnumEditTextIconIndex"
    ''' <summary>
    ''' NONE is -1 and the other values start at 1. The value is passed unchanged to frmEditText.
    ''' </summary>
    Public Enum EnumEditTextIconIndex As Integer
        NONE = -1
        BINOCULARS = 1
        DATABASE = 2
        [NEW] = 3
        PENCIL = 4
        COMMENTS = 5
        REPLACE = 6
        NAME = 7
        TAG = 8
    End Enum
#End Region

#Region "macro EditTextOwner"
    ''' <summary>
    ''' Opens frmEditText over OwnerForm. StrToEdit is replaced only when the dialog ends with OK,
    ''' and ModifiedFlag reports this. Any other result leaves the string as it was.
    ''' </summary>
    Public Sub EditTextOwner(ByVal OwnerForm As System.Windows.Forms.Form, _
                             ByVal FormCaption As String, _
                             ByVal PromptStr As String, _
                             ByRef StrToEdit As String, _
                             ByVal MaxlenStrToEdit As Integer, _
                             ByRef ModifiedFlag As Boolean, _
                             ByVal IconIndex As EnumEditTextIconIndex, _
                             ByVal DefaultStr As String, _
                             ByVal OptionMask As Short)
        'EditTextOwner() -
        'Parameters:
        '             OwnerForm - the current form
        '             FormCaption - the title of the Form
        '             PromptStr - the prompt message
        '             StrToEdit - the editing string
        '                         (must be initialized before call)
        '             MaxlenStrToEdit - the maximum length of the input string
        '             ModifiedFlag - the return value
        '             IconIndex - the icon shown in the dialog
        '             Default Str - the default string
        '             OptionMask - parameters in the form of bit masks
        '                 0x1 - change the string case, the final result
        '                       is uppercase
        '                 0x2 - the image is stretched (not used)
        '                 0x4 - to check that the string does not
        '                       contain quotation marks
        '                 0x8000 - the value must be one of the strings 'Yes' or 'No'
        '                          (works together with 0x1)
        '                 See constants in EDITTEXT.H
        'Version 5.50:
        '   Initialize FormCenterFlag with true
        '*****************************************************************

        Try


            Dim Frm As frmEditText
            Dim ParentWnd As System.Windows.Forms.Form
            Dim WndX As Integer
            Dim WndY As Integer

            Frm = New frmEditText
            With OwnerForm
                '-----Position the dialog relatively to the owner form,
                '     to know centering
                WndX = .Left + .Width \ 2
                WndY = .Top + .Height \ 2
                If .IsMdiChild Then
                    ParentWnd = .MdiParent
                    WndX = WndX + ParentWnd.Left
                    WndY = WndY + ParentWnd.Top
                End If
            End With
            Frm.FormLeft = WndX
            Frm.FormTop = WndY
            ' Here FormLeft and FormTop hold a centre point, not a corner. EditText below works
            ' out the corner itself and does not set this flag.
            Frm.FormCenterFlag = True

            '----- All parameters are assigned
            Frm.StrToEdit = StrToEdit
            Frm.MaxlenStrToEdit = MaxlenStrToEdit
            Frm.OptionMask = OptionMask
            Frm.FormCaption = FormCaption
            Frm.PromptStr = PromptStr
            Frm.IconIndex = IconIndex
            Frm.DefaultStr = DefaultStr
            Frm.ShowDialog(OwnerForm)
            ' The second = is a comparison, so ModifiedFlag is True only for OK.
            ModifiedFlag = Frm.ReturnValue = Microsoft.VisualBasic.MsgBoxResult.Ok
            If ModifiedFlag Then
                StrToEdit = Frm.StrToEdit
            End If
            Frm.Dispose()
            Frm = Nothing
            NetMisc.DoEvents()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region

#Region "macro EditText"
    ''' <summary>
    ''' Works like EditTextOwner but takes no owner argument, and centres the dialog over whichever
    ''' form is active. If no form is active, the dialog opens without an owner and FormLeft and
    ''' FormTop stay at -1.
    ''' </summary>
    Public Sub EditText(ByVal FormCaption As String, _
                        ByVal PromptStr As String, _
                        ByRef StrToEdit As String, _
                        ByVal MaxlenStrToEdit As Integer, _
                        ByRef ModifiedFlag As Boolean, _
                        ByVal IconIndex As EnumEditTextIconIndex, _
                        ByVal DefaultStr As String, _
                        ByVal OptionMask As Short)
        'EditText() -
        'Parameters:
        '             FormCaption - the title of the Form
        '             PromptStr - the prompt message
        '             StrToEdit - the editing string
        '                         (must be initialized before call)
        '             MaxlenStrToEdit - the maximum length of the input string
        '             ModifiedFlag - the return value
        '             IconIndex - the icon shown in the dialog
        '             Default Str - the default string
        '             OptionMask - parameters in the form of bit masks
        '                 0x1 - change the string case, the final result
        '                       is uppercase
        '                 0x2 - the image is stretched (not used)
        '                 0x4 - to check that the string does not
        '                       contain quotation marks
        '                 0x8000 - the value must be one of the strings 'Yes' or 'No'
        '                          (works together with 0x1)
        '                 See constants in EDITTEXT.H
        'Version 7.30:
        '   Calculate the dialog position around ActiveForm
        '*****************************************************************
        Try


            Dim Frm As frmEditText
            Dim ParentWnd As System.Windows.Forms.Form
            Dim Wnd As System.Windows.Forms.Form
            Dim WndX As Integer
            Dim WndY As Integer

            Frm = New frmEditText
            Frm.FormLeft = -1
            Frm.FormTop = -1
            '----- All parameters are assigned
            Frm.StrToEdit = StrToEdit
            Frm.MaxlenStrToEdit = MaxlenStrToEdit
            Frm.OptionMask = OptionMask
            Frm.FormCaption = FormCaption
            Frm.PromptStr = PromptStr
            Frm.IconIndex = IconIndex
            Frm.DefaultStr = DefaultStr
            ' ActiveForm is Nothing when no form of this application is active, for example while
            ' another program has the focus.
            Wnd = System.Windows.Forms.Form.ActiveForm
            If Not (Wnd Is Nothing) Then
                '---calculate the dialog position around ActiveForm
                With Wnd
                    WndX = .Left + .Width \ 2
                    WndY = .Top + .Height \ 2
                    If .IsMdiChild Then
                        ParentWnd = .MdiParent
                        WndX = WndX + ParentWnd.Left
                        WndY = WndY + ParentWnd.Top
                    End If
                End With

                ' Frm.Width and Frm.Height are read before the dialog is shown, so the corner is
                ' based on the form's initial size.
                Frm.FormLeft = WndX - Frm.Width \ 2
                Frm.FormTop = WndY - Frm.Height \ 2

                Frm.ShowDialog(Wnd)
            Else
                Frm.ShowDialog()
            End If
            ModifiedFlag = Frm.ReturnValue = Microsoft.VisualBasic.MsgBoxResult.Ok
            If ModifiedFlag Then
                StrToEdit = Frm.StrToEdit
            End If
            Frm.Dispose()
            Frm = Nothing
            NetMisc.DoEvents()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region

#Region "macro EditTextWithLeftTop"
    ''' <summary>
    ''' The position is passed in and handed back. After OK or Retry, FormLeft and FormTop take the
    ''' dialog's FormLeft and FormTop along with the edited string, so a following call can reopen
    ''' the dialog in the same place. Any other result leaves all three unchanged. DefaultStr is
    ''' ByRef but is never written here.
    ''' </summary>
    Public Sub EditTextWithLeftTop(ByRef FormLeft As Integer, _
                                   ByRef FormTop As Integer, _
                                   ByVal FormCaption As String, _
                                   ByVal PromptStr As String, _
                                   ByRef StrToEdit As String, _
                                   ByVal MaxlenStrToEdit As Short, _
                                   ByRef ReturnValue As Microsoft.VisualBasic.MsgBoxResult, _
                                   ByVal IconIndex As EnumEditTextIconIndex, _
                                   ByRef DefaultStr As String, _
                                   ByVal OptionMask As Short)
        'EditTextWithLeftTop() -
        'Parameters: FormLeft - the left point of the form
        '             FormTop - the top point of the form
        '             FormCaption - the title of the Form
        '             PromptStr - the prompt message
        '             StrToEdit - the editing string
        '                         (must be initialized before call)
        '             MaxlenStrToEdit - the maximum length of the input string
        '             ReturnValue - the exit button
        '             IconIndex - the icon shown in the dialog
        '             Default Str - the default string
        '             OptionMask - parameters in the form of bit masks
        '                 0x1 - change the string case, the final result
        '                       is uppercase
        '                 0x2 - the image is stretched (not used)
        '                 0x4 - to check that the string does not
        '                       contains quotation marks
        '                 0x8000 - the value must be one of the strings
        '                          'Yes' or 'No' (work together with 0x1)
        '                 See constants in EDITTEXT.H
        '*****************************************************************

        Try


            Dim Frm As frmEditText

            Frm = New frmEditText
            Frm.FormLeft = FormLeft
            Frm.FormTop = FormTop
            '----- All parameters are assigned
            Frm.StrToEdit = StrToEdit
            Frm.MaxlenStrToEdit = MaxlenStrToEdit
            Frm.OptionMask = OptionMask
            Frm.FormCaption = FormCaption
            Frm.PromptStr = PromptStr
            Frm.IconIndex = IconIndex
            Frm.DefaultStr = DefaultStr
            ' No owner is passed, so the dialog opens without an owner window.
            Frm.ShowDialog()
            ReturnValue = Frm.ReturnValue
            ' Retry accepts the text just as OK does.
            If ReturnValue = Microsoft.VisualBasic.MsgBoxResult.Ok Or _
               ReturnValue = Microsoft.VisualBasic.MsgBoxResult.Retry Then
                StrToEdit = Frm.StrToEdit
                FormLeft = Frm.FormLeft
                FormTop = Frm.FormTop
            End If
            Frm.Dispose()
            Frm = Nothing
            NetMisc.DoEvents()

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
#End Region
End Module
End Namespace
