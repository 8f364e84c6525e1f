' Sets up one card view of a grid control. It fixes the view's look, makes it read-only or
' editable from bit 0 of the option mask, and blocks adding and deleting cards. It builds a card
' caption from the id field's column position in the source table. It then attaches two
' custom-draw handlers that paint the focused field of the focused card in the system highlight
' colors. Any error during setup or drawing is handed to ExceptionMessage instead of being raised
' to the caller.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Card

Namespace sqrot
Module XtraGridCardViewRout
  Public Sub XtraGridCardViewInit(ByVal GridControl As GridControl, _
                                  ByVal ViewCollectionItemIndex As Integer, _
                                  ByVal SourceDataTable As DataTable, _
                                  ByVal IdFieldName As String, _
                                  ByVal OptionMask As Short)
    Try
      Dim gc As GridControl = GridControl
      ' The view at this index is converted to CardView; if it is some other view type, the
      ' conversion fails and control goes to the Catch.
      Dim GridView As CardView = gc.ViewCollection(ViewCollectionItemIndex)
      With GridView
        With .OptionsView
          .ShowLines = True
          .ShowCardExpandButton = False
        End With

        With .OptionsBehavior
          ' Only bit 0 of the mask is read: a mask of 3 makes the view editable, while 2 or 0
          ' leaves it read-only.
          .Editable = ((OptionMask And 1) <> 0)
          .AllowAddRows = DevExpress.Utils.DefaultBoolean.False
          .AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        End With

        .CardInterval = 16
        .CardScrollButtonBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        .OptionsView.ShowQuickCustomizeButton = False

        With .Appearance.Card
          .BackColor = Color.White
          .Options.UseBackColor = True
        End With

        With .Appearance.FocusedCardCaption
          .BackColor = SystemColors.Highlight
          .ForeColor = SystemColors.HighlightText
          .Options.UseBackColor = True
          .Options.UseForeColor = True
        End With

        ' Stays -1 when no column name matches; the match is case-sensitive, and column names in a
        ' DataTable are unique, so at most one column can match.
        Dim idCardCaptionPosition As Integer = -1
        With SourceDataTable
          For i As Integer = 0 To .Columns.Count - 1
            If .Columns(i).ColumnName.Equals(IdFieldName) Then
              ' The placeholder number is the table's column index plus one: an id in the third
              ' column (index 2) gives 3, and the caption format ends in "{3}".
              idCardCaptionPosition = i + 1
            End If
          Next
        End With
        With .Appearance.CardCaption
          .Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
          .BackColor = SystemColors.Control
          .ForeColor = SystemColors.ControlText
        End With
        .CardCaptionFormat = ConvertFromCamelCase(IdFieldName) + ":  {" + idCardCaptionPosition.ToString + "}"
        ' Each call adds another subscription, so initializing the same view twice makes each
        ' handler run twice per draw.
        AddHandler .CustomDrawCardField, AddressOf CardViewCustomDrawCardField
        AddHandler .CustomDrawCardFieldValue, AddressOf CardViewCustomDrawCardFieldValue
      End With
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Only the cell whose row handle is the focused row and whose column is the focused column is
  ''' recolored; every other cell keeps the appearance the view gives it.
  ''' </summary>
  Private Sub CardViewCustomDrawCardField(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs)
    Try
      Dim gv As CardView = sender
      If gv.FocusedRowHandle = e.RowHandle AndAlso gv.FocusedColumn Is e.Column Then
        e.Appearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)
        e.Appearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
      End If
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Same focused-cell test as the field handler, applied when the field's value is drawn.
  ''' </summary>
  Private Sub CardViewCustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs)
    Try
      Dim gv As CardView = sender
      If gv.FocusedRowHandle = e.RowHandle AndAlso gv.FocusedColumn Is e.Column Then
        e.Appearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)
        e.Appearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
      End If
    Catch ex As Exception
      ExceptionMessage(ex, "")
    End Try
  End Sub

End Module
End Namespace
