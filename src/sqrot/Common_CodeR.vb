' Declares shared enums and plain value structures with no behaviour: status codes, zoom and color
' choices, field type codes, and record layouts for tracing and grid columns. GridDataRecord links
' a table field to its grid column through caption, width, alignment, format and an XftTypeEnum
' type code.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports System.Drawing.Printing


Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices.Marshal
Imports DevExpress.Utils.Menu
Imports System.Reflection
Imports DevExpress.XtraGrid

Imports System.IO.Ports
Imports DevExpress.LookAndFeel




Namespace sqrot




Module MediaConstants
    ''' <summary>
    ''' Values start at 101, so an unset Integer of 0 matches no named status.
    ''' </summary>
    Public Enum MediaStatus
        [ERROR] = 101
        [STOPPED] = 102
        PLAYING = 103
        PAUSED = 104
    End Enum
End Module


Public Structure TraceRecord
    Dim TextBef As String
    Dim DancerStatus As Integer
    Dim TextExtra As String
    Dim ErrorFlag As Boolean
    Dim DataReadyFlag As Boolean
End Structure
''' <summary>
''' The values act as bit flags: 3 equals 1 Or 2, meaning both a description and data.
''' </summary>
Public Enum HistoryDataType
    FilenameOnly = 0
    HasDescription = 1
    HasData = 2
    HasBothDescriptionAndData = 3
    ''' <summary>
    ''' The names clsHistory uses for the same three values.
    ''' </summary>
    FilenameAndDescription = HasDescription
    FilenameAndLocalData = HasData
    FilenameDescriptionAndLocalData = HasBothDescriptionAndData
End Enum
Friend Enum ZoomMode
    ActualSize = 0
    FullPage = 1
    PageWidth = 2
    TwoPages = 3
    Custom = 4
End Enum


Friend Enum TcDataType
    [Boolean] = 1
    [Integer] = 2
    [Long] = 3
    Text = 4
    [Single] = 5
    [Double] = 6
    [Date] = 7
    Memo = 8
    LongBinary = 9
    BigInt = 10
    ''' <summary>
    ''' PolySupport2.AddField's name for Text.
    ''' </summary>
    [String] = Text
End Enum



Public Structure GridDataRecord
    Dim FieldId As Integer
    Dim FieldName As String        ' Название поля в таблице
    Dim ColumnCaption As String    ' Отображение в таблице
    Dim DefaultWidth As Integer
    Dim Alignment As HorizontalAlignment
    Dim GifIndex As Integer
    Dim DisplayFormat As String
    Dim FixedLeftFlag As Boolean
    Dim xftType As XftTypeEnum
End Structure


''' <summary>
''' With no explicit values, members number 0 to 7 in declaration order, so inserting one shifts
''' every later value.
''' </summary>
Public Enum XgColor As Integer
    FixedColumnsBack
    AutoFilterRowBack
    GroupingBack
    GroupingFore
    FilterPanelBack
    FilterPanelFore
    FixedColumnsFore
    AutoFilterRowFore
End Enum

''' <summary>
''' Each code is explicit, so reordering members keeps stored codes unchanged.
''' </summary>
Public Enum XftTypeEnum As Integer 


    xftInt32 = 50
    xftString = 150
    xftDate = 250
    xftBoolean = 450
    xftDouble = 550
    xftMemo = 650
    xftUInt32 = 750
    xftInt64 = 850
    
    
End Enum


End Namespace 'sqrot
