Namespace sqrot
Module ConstantsX
    Public Const cTrue As Boolean = True
    Public Const cFalse As Boolean = False
    '
    '   Option-mask bits written as binary
    '
    Public Const B0000_0001 As Short = 1
    Public Const B0000_0010 As Short = 2
    Public Const B0000_0100 As Short = 4
    ''' <summary>
    ''' frmCards check boxes: BlueOrBlackX bits 1 (bold while checked), &amp;H8 and &amp;H10 (parent's
    ''' back colour in both states).
    ''' </summary>
    Public Const KEY_BACKCOLOR_CHAR As Short = &H19S
    ''' <summary>
    ''' frmCards font: FontDialogBasic bit 4, fixed-pitch fonts only, since the cards line up their
    ''' columns with blanks.
    ''' </summary>
    Public Const WSTYLE_CARD_FONT_DIALOG As Short = 4S
End Module

''' <summary>
''' Role codes of the global dancer table. Boy, girl and any are SQROTX.ROLE_BOY, ROLE_GIRL and
''' ROLE_ANY; these two are the "Any" roles with a preference, as SQROTX.RoleStr names them.
''' </summary>
Public Enum RoleEnum
    eAnyPreferBoy = 4
    eAnyPreferGirl = 5
End Enum

''' <summary>
''' Character codes frmMyMsgBox answers to in its KeyPress handler (upper-case letters).
''' </summary>
Public Enum KC
    AKEY = Keys.A
    DKEY = Keys.D
    NKEY = Keys.N
    OKEY = Keys.O
    YKEY = Keys.Y
End Enum

''' <summary>
''' OptionMask of SystemMetricsX.ScreenGetDimensions: 0 gives the working area (bit 1 would give the
''' primary screen bounds).
''' </summary>
Public Enum EnumScreenSource As Short
    VISIBLEWORKINGAREA = 0
End Enum

''' <summary>
''' OptionMask bit of HandlerRemoveCloseFormOnEscapeOrControlQ: also set KeyPreview back to False.
''' </summary>
Public Enum ReverseHandlerCloseFormOnCtrlQOptionMask As Short
    KeyPreviewEquals1 = 1
End Enum
End Namespace
