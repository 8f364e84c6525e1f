Namespace sqrot
''' <summary>
''' Codes frmRotation passes to its own reload and update routines.
''' </summary>
Module LoadDataX
    ''' <summary>
    ''' OptionMask of frmRotation.LoadData: bit 1 reloads the standard grid; the condensed grid is
    ''' rebuilt on every call.
    ''' </summary>
    Public Enum LOAD_CODE As Short
        COND2 = 2
        DONT_KNOW = 3
    End Enum
End Module

''' <summary>
''' FromWhere of frmRotation.MeDatasetRecordUpdate: only shown in its "Dancer ID not found" message
''' to tell the callers apart, so the values differ from the literal codes other callers pass.
''' </summary>
Public Enum datasetchange_code As Integer
    STATUS_CHANGED = 12
    STAR_TIP_CHANGED = 13
End Enum

''' <summary>
''' FromWhere of frmRotation.GroupByCoupleName, which does not read it.
''' </summary>
Public Enum TableId As Integer
    RotDancer = 1
End Enum
End Namespace
