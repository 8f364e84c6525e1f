' Keeps an in-memory list of grid column definitions. ColumnAdd appends a record and gives it the
' next field id, counting from 0. It derives the caption, alignment, fixed-left flag and value
' type from the name and from OptionMask bits. The lookup properties scan the list in order by
' field id or field name and return the first match. When nothing matches they return a marker
' value, such as -1, Left or a "?...?" string. The array is 1-based, grows by 5 slots when full,
' and Clear resets the counters but keeps the storage.
Namespace sqrot
Friend Class clsGridDataInformation
    Private Const MIN_FIELD_ID As Integer = 0
    Private Const DEFAULT_MAX_N_GRID_INFO As Integer = 5
    ''' <summary>
    ''' Only slots 1 to NGridInfo hold live records, and slot 0 is never used.
    ''' </summary>
    Private GridInfo() As GridDataRecord
    Private NGridInfo As Integer
    Private MaxNGridInfo As Integer
    ''' <summary>
    ''' This starts at -1 so that the first ColumnAdd assigns id 0. Until Clear is called, the Kth
    ''' record holds id K-1.
    ''' </summary>
    Private LastFieldId As Integer = -1

    Public Sub New()
        NGridInfo = 0
        MaxNGridInfo = DEFAULT_MAX_N_GRID_INFO
        ChangeSizeOfList()
    End Sub
    Private Sub ChangeSizeOfList()
        ' The range 0 To MaxNGridInfo gives MaxNGridInfo usable slots. Shrinking drops the records
        ' at the end, so the count is clamped to match.
        ReDim Preserve GridInfo(0 To MaxNGridInfo)
        If NGridInfo > MaxNGridInfo Then
            NGridInfo = MaxNGridInfo
        End If
    End Sub
    Public Property MaxNItem() As Integer
        Get
            Return MaxNGridInfo
        End Get
        Set(ByVal value As Integer)
            ' Negative sizes are ignored. A value of 0 leaves only the unused slot 0, and the
            ' count becomes 0.
            If value >= 0 Then
                MaxNGridInfo = value
                ChangeSizeOfList()
            End If

        End Set
    End Property
    Public ReadOnly Property NItem() As Integer
        Get
            Return NGridInfo
        End Get
    End Property
    Public ReadOnly Property MaxFieldId() As Integer
        Get
            ' Because the search starts at MIN_FIELD_ID, an empty list returns 0, the same as a
            ' list whose only column has id 0.
            Dim Answer As Integer = MIN_FIELD_ID

            For K As Integer = 1 To NGridInfo
                If GridInfo(K).FieldId > Answer Then
                    Answer = GridInfo(K).FieldId
                End If
            Next K

            Return Answer
        End Get
        
    End Property
    Public ReadOnly Property MinFieldId() As Integer
        Get
            Return MIN_FIELD_ID
        End Get
    End Property
    ''' <summary>
    ''' As the default property, obj(id) returns the width, or -1 when no record has that id.
    ''' </summary>
    Default Public ReadOnly Property DefaultWidthFromFieldId(ByVal FieldId As Integer) As Integer
        Get
            For K As Integer = 1 To NGridInfo
                If FieldId = GridInfo(K).FieldId Then
                    Return GridInfo(K).DefaultWidth
                End If
            Next K

            Return -1
        End Get
    End Property
    Public ReadOnly Property FieldNameFromFieldId(ByVal FieldId As Integer) As String
        Get
            For K As Integer = 1 To NGridInfo
                If FieldId = GridInfo(K).FieldId Then
                    Return GridInfo(K).FieldName
                End If
            Next K

            ' A missing id gives a readable marker string that contains the id, never Nothing.
            Return "?FieldNameFromFieldId," & FieldId & "?"
        End Get
    End Property
    Public ReadOnly Property FieldIdFromFieldName(ByVal FieldName As String) As Integer
        Get
            For K As Integer = 1 To NGridInfo
                ' String.Equals compares case-sensitively, character by character.
                If FieldName.Equals(GridInfo(K).FieldName) Then
                    Return GridInfo(K).FieldId
                End If
            Next K

            Return -1
        End Get
    End Property
    Public ReadOnly Property ColumnCaptionFromFieldId(ByVal FieldId As Integer) As String
        Get
            For K As Integer = 1 To NGridInfo
                If FieldId = GridInfo(K).FieldId Then
                    Return GridInfo(K).ColumnCaption
                End If
            Next K

            Return "?ColumnCaptionFromFieldId," & FieldId & "?"
        End Get
    End Property
    Public ReadOnly Property ColumnCaptionFromFieldName(ByVal FieldName As String) As String
        Get
            For K As Integer = 1 To NGridInfo
                If FieldName.Equals(GridInfo(K).FieldName) Then
                    Return GridInfo(K).ColumnCaption
                End If
            Next K

            Return "?ColumnCaptionFromFieldName," & FieldName & "?"
        End Get
    End Property
    Public ReadOnly Property AlignmentFromFieldId(ByVal FieldId As Integer) As System.Windows.Forms.HorizontalAlignment
        Get
            For K As Integer = 1 To NGridInfo
                If FieldId = GridInfo(K).FieldId Then
                    Return GridInfo(K).Alignment
                End If
            Next K

            Return System.Windows.Forms.HorizontalAlignment.Left
        End Get
    End Property
    Public ReadOnly Property GifIndexFromFieldName(ByVal FieldName As String) As Integer
        Get
            For K As Integer = 1 To NGridInfo
                ' This uses the VB = operator, unlike the Equals lookups, so it follows the Option
                ' Compare setting in effect.
                If FieldName = GridInfo(K).FieldName Then
                    Return GridInfo(K).GifIndex
                End If
            Next K

            Return -1
        End Get
    End Property
    Public Sub SetGifIndexByFieldName(ByVal FieldName As String, ByVal GifIndex As Integer)
        ' There is no Exit For here, so every record with this name is updated, while the getters
        ' return only the first one.
        For K As Integer = 1 To NGridInfo
            If FieldName = GridInfo(K).FieldName Then
                GridInfo(K).GifIndex = GifIndex
            End If
        Next K
    End Sub
    Public Sub Clear()
        ' The array and its capacity are kept. Old records stay in place until later ColumnAdd
        ' calls overwrite them.
        NGridInfo = 0
        LastFieldId = -1
    End Sub

    Public Sub ColumnAdd(ByVal FieldName As String, ByVal DefaultWidth As Integer, ByVal GifIndex As Integer, ByVal DisplayFormat As String, ByVal OptionMask As Short, Optional ByVal ColumnCaption As String = "")
        Try
            ' The count goes up before the capacity check. For example, with capacity 5 the sixth
            ' add makes the count 6, raises the capacity to 10, resizes to 0..10 and writes to
            ' slot 6.
            NGridInfo += 1
            If NGridInfo > MaxNGridInfo Then
                MaxNGridInfo += 5
                ChangeSizeOfList()
            End If

            LastFieldId += 1
            With GridInfo(NGridInfo)
                .FieldId = LastFieldId
                .DefaultWidth = DefaultWidth
                .FieldName = FieldName
                'If this is not set then the "Id" in "Id" gets translated to "I"
                If String.IsNullOrEmpty(ColumnCaption) Then
                    Select Case FieldName
                        Case "ID"
                            .ColumnCaption = FieldName
                        Case Else
                            .ColumnCaption = CamelCaseRout.ConvertFromCamelCase(FieldName)
                    End Select
                Else
                    .ColumnCaption = ColumnCaption
                End If

                ' Bit 128 means right alignment and bit 256 means centre. If both bits are set,
                ' right wins because it is tested first.
                If (OptionMask And 128) <> 0 Then
                    .Alignment = System.Windows.Forms.HorizontalAlignment.Right
                ElseIf (OptionMask And 256) <> 0 Then
                    .Alignment = System.Windows.Forms.HorizontalAlignment.Center
                Else
                    .Alignment = System.Windows.Forms.HorizontalAlignment.Left
                End If

                .GifIndex = GifIndex
                .DisplayFormat = DisplayFormat
                ' Bit 64 marks a fixed-left column, and it is read independently of the alignment
                ' and type bits.
                .FixedLeftFlag = ((OptionMask And 64) <> 0)
                ' Type bits are tested from the lowest upward, so the lowest listed bit wins. For
                ' example, a mask of 3 (bits 1 and 2) gives Int32. Bits 2, 8 and 32 all map to
                ' String.
                If (OptionMask And 1) <> 0 Then
                    .xftType = XftTypeEnum.xftInt32
                ElseIf (OptionMask And 2) <> 0 Then
                    .xftType = XftTypeEnum.xftString
                ElseIf (OptionMask And 4) <> 0 Then
                    .xftType = XftTypeEnum.xftDate
                ElseIf (OptionMask And 8) <> 0 Then
                    .xftType = XftTypeEnum.xftString
                ElseIf (OptionMask And 32) <> 0 Then
                    .xftType = XftTypeEnum.xftString
                ElseIf (OptionMask And 512) <> 0 Then
                    .xftType = XftTypeEnum.xftBoolean
                ElseIf (OptionMask And 1024) <> 0 Then
                    .xftType = XftTypeEnum.xftMemo
                ElseIf (OptionMask And 2048) <> 0 Then
                    .xftType = XftTypeEnum.xftDouble
                ElseIf (OptionMask And 4096) <> 0 Then
                    .xftType = XftTypeEnum.xftUInt32
                ElseIf (OptionMask And 8192) <> 0 Then
                    .xftType = XftTypeEnum.xftInt64
                Else
                    ' When no type bit is set, the column is still counted and added. Only a
                    ' message is shown, and xftType is not assigned here.
                    Dim Msg As String
                    ' Oct shows the mask in octal, so each option bit appears as a single digit
                    ' position.
                    Msg = "clsGridDataInformation.ColumnAdd, unexpected xftType" & vbCrLf & "FieldName = " & FieldName & vbCrLf & "OptionMask = " & Oct(OptionMask)
                    Call MyMsgBox2X.MyMsgBox2NoReturn(Msg, MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
                End If
            End With
        Catch ex As Exception
            ' By the time an exception is caught here, the count and LastFieldId have already been
            ' incremented.
            ExceptionMessage(ex, "")
        End Try

    End Sub
    ''' <summary>
    ''' Both arguments are outputs. GridDataRec receives a copy of the matching record, and
    ''' GridInfoIndex receives its slot from 1 to NGridInfo, or -1 when there is no match.
    ''' </summary>
    Public Sub GetValuesFromFieldId(ByVal FieldId As Integer, ByRef GridDataRec As GridDataRecord, ByRef GridInfoIndex As Integer)
        Try
        
            'These settings work if the field id is not found
            With GridDataRec
                ' These defaults are written first, so a caller that finds no match still gets a
                ' fully populated record with id -1.
                .FieldId = -1
                .FieldName = "?GetValuesFromFieldIdOne," & FieldId & "?"
                .ColumnCaption = "?GetValuesFromFieldIdTwo," & FieldId & "?"
                .DefaultWidth = -1
                .Alignment = System.Windows.Forms.HorizontalAlignment.Left
                .GifIndex = -1
                .DisplayFormat = String.Empty
                .FixedLeftFlag = False
                .xftType = XftTypeEnum.xftString
            End With
            GridInfoIndex = -1
            For K As Integer = 1 To NGridInfo
                If FieldId = GridInfo(K).FieldId Then
                    GridInfoIndex = K

                    With GridInfo(K)
                        GridDataRec.FieldId = .FieldId
                        GridDataRec.FieldName = .FieldName
                        GridDataRec.ColumnCaption = .ColumnCaption
                        GridDataRec.DefaultWidth = .DefaultWidth
                        GridDataRec.Alignment = .Alignment
                        GridDataRec.GifIndex = .GifIndex
                        GridDataRec.DisplayFormat = .DisplayFormat
                        GridDataRec.FixedLeftFlag = .FixedLeftFlag
                        GridDataRec.xftType = .xftType
                    End With
                    ' The loop stops at the first match, so the lowest slot with this id is the
                    ' one returned.
                    Exit For
                End If
            Next K

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

End Class
End Namespace
