' Dialog for editing eight grid colors: back and fore for fixed columns, grouping, the auto-filter
' row and the filter panel, previewed on a small sample grid. Me_Load loads the shared ColorGrid
' values through XtraGridColorsRegistryRead, copies them into the Save fields and builds a
' grouped, filtered sample grid. Each color button goes through MeChangeColor to a color dialog,
' and then MeColorValuesUpdate repaints the buttons, pushes the colors to all windows and enables
' OK only while some color differs from the copy. On closing, the copy is put back unless OK was
' pressed, and in both cases the colors are written and all windows refreshed.
#Region "Imports"

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid

#End Region

Namespace sqrot
Public Class frmXtraGridColors
    '=================================================================================
    '   Class:  frmXtraGridColors
    '
    ' Methods:  "cmdAutoFilterRowBack_Click" "cmdAutoFilterRowFore_Click" 
    '           "cmdCancel_click" "MeChangeColor" "cmdDefaultAll_Click" 
    '           "cmdFilterPanelBack_Click" "cmdFilterPanelFore_Click" "cmdFixedColumnsBack_Click"  
    '           "cmdFixedColumnsFore_Click" "cmdGroupingBack_Click" 
    '           "cmdGroupingFore_Click" "cmdOK_Click" "Me_FormClosing" 
    '           "Me_Load" "MeColorValuesUpdate" 
    '
    '=================================================================================

#Region "           Class Data"

    ''' <summary>
    ''' Set to True only by cmdOK_Click and read only in Me_FormClosing; every other way of closing
    ''' the form leaves it False, so the edits are rolled back.
    ''' </summary>
    Private SaveChangesFlag As Boolean = False
    ''' <summary>
    ''' The Save fields are a copy of the eight colors taken in Me_Load before any edit. They serve
    ''' as the rollback values on closing and as the baseline MeColorValuesUpdate uses to decide
    ''' whether OK is enabled.
    ''' </summary>
    Private SaveFixedColumnsBack As Color
    Private SaveFixedColumnsFore As Color
    Private SaveGroupingBack As Color
    Private SaveGroupingFore As Color
    Private SaveAutoFilterRowBack As Color
    Private SaveAutoFilterRowFore As Color
    Private SaveFilterPanelBack As Color
    Private SaveFilterPanelFore As Color

    'Field names for grid display
    Private Const FIELDNAME_ID = "ID"
    ''' <summary>
    ''' The field names must match between the ColumnAdd calls and the row assignments in Me_Load;
    ''' FIELDNAME_ID also serves as the key for XtraGridCreateFromGridInfo, row focus and the ID
    ''' filter.
    ''' </summary>
    Private Const FIELDNAME_CATEGORY = "Category"
    Private Const FIELDNAME_COMMON_NAME = "CommonName"
    Private Const FIELDNAME_SCIENTIFIC_NAME = "ScientificName"

    ''' <summary>
    ''' Filled by the ColumnAdd calls in Me_Load and then handed to XtraGridCreateFromGridInfo,
    ''' which builds both the grid columns and GridDataTable from it.
    ''' </summary>
    Private MeGridInfo As New clsGridDataInformation ' Holds the column information for XtraGrid routines
    ''' <summary>
    ''' Created from MeGridInfo, bound to GridControl1 and then filled with six sample rows; it
    ''' exists only to show the colors.
    ''' </summary>
    Private GridDataTable As DataTable
    ''' <summary>
    ''' Passed as the image argument of every ColumnAdd call, while GifImageList stays Nothing.
    ''' </summary>
    Private Const GIF_NONE = -1
    Private GifImageList As ImageList = Nothing

#End Region

#Region "           Event MeFormClosing"

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '===============================================================================
        'Event: MeFormClosing
        '
        'This form is being closed.  Restore the saved colors and update all windows.
        '
        'Date:          December 2009
        '===============================================================================
        Try

            ' Without OK, the colors previewed while the form was open are replaced by the copy
            ' taken at load.
            If SaveChangesFlag = False Then
                ColorGridFixedColumnsBack = SaveFixedColumnsBack
                ColorGridFixedColumnsFore = SaveFixedColumnsFore
                ColorGridGroupingBack = SaveGroupingBack
                ColorGridGroupingFore = SaveGroupingFore
                ColorGridAutoFilterRowBack = SaveAutoFilterRowBack
                ColorGridAutoFilterRowFore = SaveAutoFilterRowFore
                ColorGridFilterPanelBack = SaveFilterPanelBack
                ColorGridFilterPanelFore = SaveFilterPanelFore
            End If
            ' Runs in both branches, so OK stores the edited colors while any other close writes
            ' back the copied ones, undoing the live previews.
            XtraGridColorsRegistryWrite()
            ' Needed after a rollback because MeColorValuesUpdate has already pushed the edited
            ' colors to every window during editing.
            XtraGridColorsUpdateAllWindows()

        Catch ex As Exception
            ' e.Cancel is never set, so the form still closes if writing or updating fails.
            ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "           Event Me_Load"

    Private Sub Me_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '======================================================================
        'Event:  Me.Load
        '
        'Form load is called before the form is shown.
        '   1)  Center buttons
        '
        'Date:        December 2009
        '======================================================================
        Try
            Me.Text = "Grid Colors"
            ' Must come before the copy below; otherwise the Save fields would hold whatever
            ' values were in memory rather than the stored ones.
            XtraGridColorsRegistryRead()
            ButtonConsistentSpacing(True, Me.ClientRectangle.Width - 16, Me.cmdOK, Me.cmdCancel, Nothing, Nothing)
            ' If this handler closes the form, that path leaves SaveChangesFlag False and behaves
            ' like Cancel.
            Call HandlerAddCloseFormOnEscapeOrControlQ(Me)
            SaveFixedColumnsBack = ColorGridFixedColumnsBack
            SaveFixedColumnsFore = ColorGridFixedColumnsFore
            SaveGroupingBack = ColorGridGroupingBack
            SaveGroupingFore = ColorGridGroupingFore
            SaveAutoFilterRowBack = ColorGridAutoFilterRowBack
            SaveAutoFilterRowFore = ColorGridAutoFilterRowFore
            SaveFilterPanelBack = ColorGridFilterPanelBack
            SaveFilterPanelFore = ColorGridFilterPanelFore
            ' Called after the copy is taken, so every color equals its saved value and OK starts
            ' disabled.
            MeColorValuesUpdate()

            '###################################################################

            'Establish the data for the grid layout
            With MeGridInfo
                ' Four columns are registered; the rows added below assign exactly these four
                ' field names.
                .ColumnAdd(FIELDNAME_ID, 30, GIF_NONE, "", 193, "")
                .ColumnAdd(FIELDNAME_CATEGORY, 70, GIF_NONE, "", 2, "")
                .ColumnAdd(FIELDNAME_COMMON_NAME, 60, GIF_NONE, "", 2, "")
                .ColumnAdd(FIELDNAME_SCIENTIFIC_NAME, 70, GIF_NONE, "", 2, "")
            End With

            'Initialize the grid with defaults for fonts and options
            XtraGridInitGridView(GridControl1, "", 4673, 128)

            'Create the data table and add the columns to the grid view
            GridDataTable = XtraGridCreateFromGridInfo(GridControl1, MeGridInfo, GifImageList, FIELDNAME_ID)

            ' Grouping by Category gives the preview group rows to color: Insect holds IDs 1 and
            ' 4, Fish holds 2, 3 and 5, and Mammal holds 6, which makes three groups.
            XtraGridGroupByFieldName(GridControl1, FIELDNAME_CATEGORY)

            XtraGridFontSizePut(GridControl1, 10)
            ' The table is emptied before binding, so the rows added next are the only ones shown.
            GridDataTable.Clear()
            ' The table is bound before it is filled, so the rows added below reach the grid
            ' through the binding.
            GridControl1.DataSource = GridDataTable

            'Display the data
            With GridDataTable
                Dim NewRow As DataRow

                NewRow = .NewRow
                NewRow(FIELDNAME_ID) = 1
                NewRow(FIELDNAME_CATEGORY) = "Insect"
                NewRow(FIELDNAME_COMMON_NAME) = "Honey Bee"
                NewRow(FIELDNAME_SCIENTIFIC_NAME) = "Apis mellifera"
                .Rows.Add(NewRow)

                NewRow = .NewRow
                NewRow(FIELDNAME_ID) = 2
                NewRow(FIELDNAME_CATEGORY) = "Fish"
                NewRow(FIELDNAME_COMMON_NAME) = "Kelp Rockfish"
                NewRow(FIELDNAME_SCIENTIFIC_NAME) = "Sebastes atrovirens"
                .Rows.Add(NewRow)

                NewRow = .NewRow
                NewRow(FIELDNAME_ID) = 3
                NewRow(FIELDNAME_CATEGORY) = "Fish"
                NewRow(FIELDNAME_COMMON_NAME) = "Masked Julie"
                NewRow(FIELDNAME_SCIENTIFIC_NAME) = "Julidochromis transcriptus"
                .Rows.Add(NewRow)

                NewRow = .NewRow
                NewRow(FIELDNAME_ID) = 4
                NewRow(FIELDNAME_CATEGORY) = "Insect"
                NewRow(FIELDNAME_COMMON_NAME) = "Luna Moth"
                NewRow(FIELDNAME_SCIENTIFIC_NAME) = "Actias luna"
                .Rows.Add(NewRow)

                NewRow = .NewRow
                NewRow(FIELDNAME_ID) = 5
                NewRow(FIELDNAME_CATEGORY) = "Fish"
                NewRow(FIELDNAME_COMMON_NAME) = "Leafy Seadragon"
                NewRow(FIELDNAME_SCIENTIFIC_NAME) = "Phycodurus eques"
                .Rows.Add(NewRow)

                NewRow = .NewRow
                NewRow(FIELDNAME_ID) = 6
                NewRow(FIELDNAME_CATEGORY) = "Mammal"
                NewRow(FIELDNAME_COMMON_NAME) = "Black-tailed Prairie Dog"
                NewRow(FIELDNAME_SCIENTIFIC_NAME) = "Cynomys ludovicianus"
                .Rows.Add(NewRow)
            End With

            ' Focuses ID 5, Leafy Seadragon, which sits in the Fish group.
            XtraGridSetRowFocusByUniqueId(GridControl1, 5)
            XtraGridFocusedRowMakeVisible(GridControl1)
            ' The ID list names all six rows, so no sample row is hidden while the view still has
            ' a filter applied.
            XtraGridFilterByFieldAndIdList(GridControl1, FIELDNAME_ID, "1,2,3,4,5,6", "")
            ' Runs after grouping and filtering, so every group is open and all six rows are
            ' visible.
            XtraGridGroupsExpandAll(GridControl1)


            '###################################################################

        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "           Event cmdCancel_Click"

    ''' <summary>
    ''' Only closes the form; the rollback happens in Me_FormClosing because SaveChangesFlag is
    ''' still False.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '======================================================================
        ' Event: cmdCancel_Click
        '
        ' The cmdCancel button has been pressed.
        ' Don't save the changes.
        '
        '   Date:         Dec 2009
        '======================================================================
        Me.Close()
    End Sub

#End Region

#Region "           Event cmdOK_Click"

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        '======================================================================
        ' Event: cmdOK_Click
        '
        ' The cmdOk button has been pressed.
        ' Save the changes.
        '
        '   Date:         Dec 2009
        '======================================================================
        SaveChangesFlag = True
        ' The flag is set first because Close raises FormClosing, which reads it.
        Me.Close()
    End Sub

#End Region

#Region "           Sub MeColorValuesUpdate"

    ''' <summary>
    ''' Called after load, after each dialog and after Default All, so the buttons, the open windows
    ''' and the OK state all track the current shared colors.
    ''' </summary>
    Private Sub MeColorValuesUpdate()
        '======================================================================
        ' Sub: MeColorValuesUpdate
        '
        ' Update buttons and color settings
        '
        ' Date:         June 2009
        '======================================================================
        Try

            ' Each button's back color works as a swatch of the value it edits, including the fore
            ' (text) colors.
            Me.cmdFixedColumnsBack.BackColor = XtraGridRout1X.ColorGridFixedColumnsBack
            Me.cmdFixedColumnsFore.BackColor = XtraGridRout1X.ColorGridFixedColumnsFore
            Me.cmdAutoFilterRowBack.BackColor = XtraGridRout1X.ColorGridAutoFilterRowBack
            Me.cmdAutoFilterRowFore.BackColor = XtraGridRout1X.ColorGridAutoFilterRowFore
            Me.cmdGroupingBack.BackColor = XtraGridRout1X.ColorGridGroupingBack
            Me.cmdGroupingFore.BackColor = XtraGridRout1X.ColorGridGroupingFore
            Me.cmdFilterPanelBack.BackColor = XtraGridRout1X.ColorGridFilterPanelBack
            Me.cmdFilterPanelFore.BackColor = XtraGridRout1X.ColorGridFilterPanelFore

            ' Applies the current colors to every window straight away, so the sample grid
            ' previews them before OK is pressed.
            XtraGridColorsUpdateAllWindows()

            ' OK is enabled when at least one of the eight colors differs from the copy. For
            ' example, changing grouping back and then choosing the original color again leaves
            ' every value equal, so OK turns off again.
            Dim ColorChanged As Boolean = False
            If XtraGridRout1X.ColorGridFixedColumnsBack <> SaveFixedColumnsBack Then ColorChanged = True
            If XtraGridRout1X.ColorGridFixedColumnsFore <> SaveFixedColumnsFore Then ColorChanged = True
            If XtraGridRout1X.ColorGridGroupingBack <> SaveGroupingBack Then ColorChanged = True
            If XtraGridRout1X.ColorGridGroupingFore <> SaveGroupingFore Then ColorChanged = True
            If XtraGridRout1X.ColorGridAutoFilterRowBack <> SaveAutoFilterRowBack Then ColorChanged = True
            If XtraGridRout1X.ColorGridAutoFilterRowFore <> SaveAutoFilterRowFore Then ColorChanged = True
            If XtraGridRout1X.ColorGridFilterPanelBack <> SaveFilterPanelBack Then ColorChanged = True
            If XtraGridRout1X.ColorGridFilterPanelFore <> SaveFilterPanelFore Then ColorChanged = True

            cmdOK.Enabled = ColorChanged


        Catch ex As Exception
            ' If this fails, the buttons and the OK state may reflect only part of the update.
            ExceptionMessage(ex, "")
        End Try

    End Sub

#End Region

#Region "           Event cmdFixedColumnsBack_Click"

    ''' <summary>
    ''' Each of the eight color buttons has a handler like this one that passes its XgColor member
    ''' to MeChangeColor, so new colors need a button, a handler and an XgColor member.
    ''' </summary>
    Private Sub cmdFixedColumnsBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFixedColumnsBack.Click
        '======================================================================
        'Event: cmdFixedColumnsBack_Click
        '
        'Respond to a button click
        'Set the new back color.
        '
        'Date:          December 2009
        '======================================================================
        MeChangeColor(XgColor.FixedColumnsBack)
    End Sub

#End Region

#Region "           Event cmdGroupingBack_Click"

    ''' <summary>
    ''' The grouping colors show on the Insect, Fish and Mammal group rows built in Me_Load.
    ''' </summary>
    Private Sub cmdGroupingBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupingBack.Click
        '======================================================================
        'Event: cmdGroupingBack_Click
        '
        'Respond to a button click
        'Set the new back color.
        '
        'Date:          December 2009
        '======================================================================
        MeChangeColor(XgColor.GroupingBack)
    End Sub

#End Region

#Region "           Event cmdAutoFilterRowBack_Click"

    ''' <summary>
    ''' Routes the auto-filter row back color through the shared dialog path.
    ''' </summary>
    Private Sub cmdAutoFilterRowBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoFilterRowBack.Click
        '======================================================================
        'Event: cmdAutoFilterRowBack_Click
        '
        'Respond to a button click
        'Set the new back color.
        '
        'Date:          December 2009
        '======================================================================
        MeChangeColor(XgColor.AutoFilterRowBack)
    End Sub

#End Region

#Region "           Event cmdFilterPanelBack_Click"

    ''' <summary>
    ''' The filter panel colors apply to the panel of the view filtered in Me_Load.
    ''' </summary>
    Private Sub cmdFilterPanelBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterPanelBack.Click
        '======================================================================
        'Event: cmdFilterPanelBack_Click
        '
        'Respond to a button click
        'Set the new back color.
        '
        'Date:          December 2009
        '======================================================================
        MeChangeColor(XgColor.FilterPanelBack)
    End Sub

#End Region

#Region "           Event cmdFilterPanelFore_Click"

    ''' <summary>
    ''' A fore color sets the text of the filter panel, but its button still shows the value as its
    ''' back color.
    ''' </summary>
    Private Sub cmdFilterPanelFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterPanelFore.Click
        '======================================================================
        'Event: cmdFilterPanelFore_Click
        '
        'Respond to a button click
        'Set the new fore (text) color.
        '
        'Date:          December 2009
        '======================================================================
        MeChangeColor(XgColor.FilterPanelFore)
    End Sub

#End Region

#Region "           Event cmdGroupingFore_Click"

    ''' <summary>
    ''' Sets the text color of the group rows in the sample grid.
    ''' </summary>
    Private Sub cmdGroupingFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupingFore.Click
        '======================================================================
        'Event: cmdGroupingFore_Click
        '
        'Respond to a button click
        'Set the new fore (text) color.
        '
        'Date:          December 2009
        '======================================================================
        MeChangeColor(XgColor.GroupingFore)
    End Sub

#End Region

#Region "           Event cmdDefaultAll_Click"

    ''' <summary>
    ''' Replaces all eight shared colors at once; the copy is left untouched, so Cancel still
    ''' restores the colors from before the form opened.
    ''' </summary>
    Private Sub cmdDefaultAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaultAll.Click
        '======================================================================
        'Event: cmdDefaultAll_Click
        '
        'Respond to a button click
        'Set all colors to their default values.
        '
        'Date:          December 2009
        '======================================================================
        XtraGridColorsSetDefault()
        ' Refreshes the swatches and windows, and OK stays disabled if the default colors equal
        ' the saved ones.
        MeColorValuesUpdate()
    End Sub

#End Region

#Region "           Event MeChangeColor"

    ''' <summary>
    ''' Central path for every color button, so refreshing after the dialog lives in one place.
    ''' </summary>
    Private Sub MeChangeColor(ByVal ColorToChange As XgColor)
        '======================================================================
        'Sub: MeChangeColor
        '
        'Respond to a button click
        '
        'Date:          December 2009
        '======================================================================
        XtraGridColorDialog(ColorToChange)
        ' Runs whatever the dialog leaves in the shared value, so the swatches, windows and OK
        ' state are always recomputed.
        MeColorValuesUpdate()
    End Sub

#End Region

    ''' <summary>
    ''' Sets the text color of the fixed columns and follows the same route as the other buttons.
    ''' </summary>
    Private Sub cmdFixedColumnsFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFixedColumnsFore.Click
        '======================================================================
        'Event: cmdFixedColumnsFore_Click
        '
        'Respond to a button click
        'Set the new fore (text) color.
        '
        'Date:          December 2009
        '======================================================================
        MeChangeColor(XgColor.FixedColumnsFore)
    End Sub

    ''' <summary>
    ''' Sets the text color of the auto-filter row; like every color button, it ends in
    ''' MeColorValuesUpdate through MeChangeColor.
    ''' </summary>
    Private Sub cmdAutoFilterRowFore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoFilterRowFore.Click
        '======================================================================
        'Event: cmdAutoFilterRowFore_Click
        '
        'Respond to a button click
        'Set the new fore (text) color.
        '
        'Date:          December 2009
        '======================================================================
        MeChangeColor(XgColor.AutoFilterRowFore)
    End Sub

End Class
End Namespace
