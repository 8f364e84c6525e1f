Namespace sqrot
''' <summary>
''' Which rotations SQROTX.RotationSelect offers (its OptionMask). PUBLIC_ROTATION sets no bit: the
''' plain list of rotations to open; bit 1 is the dancer-list import of frmRotationSelect.
''' </summary>
Public Enum RotationAdminLevelEnum As Short
    PUBLIC_ROTATION = 0
End Enum
End Namespace
