' Builds grids of barcode labels for dancers, global-database entries or function codes and prints
' them through a PrintDocument, or writes the same data to a tab-separated file. Public entry
' points fill module-level state first: the configuration, flags, the tab-split item list, the
' kind of item and barcode type 1 or 2. They then call MePrintSelected, which asks for a skip
' count, picks the printer, hooks MeBeginPrint and MePrintPage and opens the preview. MePrintPage
' walks the item list one grid cell at a time and resumes on the next page from the shared
' ISelectedArray index. The Selected functions let the user pick records and return a string, and
' BarGlobalIdList builds id-then-colon items from typed Global IDs.
Imports System.IO
Imports System.Drawing.Printing

Namespace sqrot
Module SqrotBarcode
  Private Const SettingsPrinterPenWidth As Integer = 1

  ''' <summary>
  ''' The print entry points write these fields just before printing, and MePrintPage reads them on
  ''' every page call, so they must be set before MePrintSelected runs.
  ''' </summary>
  Private LocalDrawGridLinesFlag As Boolean = True
  Private LocalSkipNLabelsFlag As Boolean = False
  ''' <summary>
  ''' Grid geometry, fonts, colors and pads read by MePrintPage and GetNSKip; GetNSKip dereferences
  ''' it, so it must be loaded before MePrintSelected is called.
  ''' </summary>
  Private LocalConfig As FunctionBarCodeDataRout.BarcodeConfigurationRecord = Nothing
  ''' <summary>
  ''' Printed under each label only when non-empty; every print entry point forces it empty when
  ''' ConfigurationId is 0 or less.
  ''' </summary>
  Private LocalExtraLine As String = ""
  Private LocalTopTenOnlyFlag As Boolean = False
  ''' <summary>
  ''' Set by GetNSKip and used only by the first MePrintPage call, which turns it into a starting
  ''' row and column and then resets it to 0, so later pages start at the top-left cell.
  ''' </summary>
  Private NSKip As Integer = 0 'number to skip to what was called at in public routines below
  Private LocalIdNumberPosition As Integer = 1 '0 - none, 1 - with name, 2 - to right of name
  ''' <summary>
  ''' Shared by MeBeginPrint, which resets it to 0, and MePrintPage, which advances it per item;
  ''' because it outlives a single PrintPage call, each new page resumes at the first unprinted
  ''' item.
  ''' </summary>
  Private ISelectedArray As Integer 'index into SelectedArray for printing

  ''' <summary>
  ''' For table and global items each entry starts with an integer id and a colon, for example
  ''' "57:Ann Lee"; MePrintPage reads only the digits before the first colon. Function codes do not
  ''' fill it and are addressed by index instead.
  ''' </summary>
  Private SelectedArray() As String
  ''' <summary>
  ''' Number of items to walk; for function codes it is the count of function barcodes, and those
  ''' are indexed 1 through this value.
  ''' </summary>
  Private NSelectedArray As Integer
  Private SelectedWhat As EnumWhat
  ''' <summary>
  ''' 1 draws Code 39 and 2 draws Code 128; MePrintSelected prints nothing for any other value.
  ''' </summary>
  Private SelectedBarcodeType As Integer

  ''' <summary>
  ''' Scratch PictureBox into which each barcode is rendered and resized before its image is drawn
  ''' on the page; PBoxInit creates it once and every label reuses it.
  ''' </summary>
  Private PBox As PictureBox
  ''' <summary>
  ''' Height the scratch box returns to at the start of each print entry point.
  ''' </summary>
  Public Const PBOX_DEFAULT_HEIGHT As Integer = 90

  Public Enum EnumWhat As Integer
    FunctionCode = 1
    DancerTable = 2
    GlobalDatabase = 3
  End Enum

  ''' <summary>
  ''' Runs one print job for the state already loaded. It asks for the skip count first, then lets
  ''' PdUseGlobalPrinterName set up the document, and returns quietly when that flag comes back
  ''' False. The barcode type only feeds the preview title: type 2 with "Selected Dancers" gives
  ''' "Bar 128 - Selected Dancers". Any other type stops here. The handlers do the drawing while the
  ''' preview runs, and the Using block disposes the document once the preview call returns.
  ''' </summary>
  Private Sub MePrintSelected(ByVal WhatStr As String)
    '  this REALLY prints!
    Try
      GetNSKip()

      Using Pd As New PrintDocument
        Dim GotoFlag As Boolean
        PrinterRout.PdUseGlobalPrinterName(Pd, GotoFlag)
        If Not GotoFlag Then Exit Sub

        Dim BarcodeTypeStr As Integer
        Select Case SelectedBarcodeType
          Case 1
            BarcodeTypeStr = 39
          Case 2
            BarcodeTypeStr = 128
          Case Else
            Exit Sub
        End Select

        AddHandler Pd.BeginPrint, AddressOf MeBeginPrint
        AddHandler Pd.PrintPage, AddressOf MePrintPage

        PrintPreviewRout.PrintPreviewWithPageSetup(Pd, "Bar " & BarcodeTypeStr & " - " & WhatStr)
      End Using 'frees pd
    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Resets the shared item index so every run of the document, preview or real print, starts again
  ''' at the first item.
  ''' </summary>
  Private Sub MeBeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
    Dim Pd As PrintDocument = CType(sender, PrintDocument)
    PrintDocumentRout.PdPrintConfirm(Pd, e)
    ISelectedArray = 0
  End Sub

  ''' <summary>
  ''' Fills one page. It draws the vertical grid lines, then places labels left to right and top to
  ''' bottom, starting at the current ISelectedArray. When the grid is full it backs up one item and
  ''' sets HasMorePages so the next call continues. Row and Col are locals, so each page starts a
  ''' fresh grid.
  ''' </summary>
  Private Sub MePrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
    Dim BarcodeText As String = String.Empty
    Dim I As Integer
    Dim FullLine As String
    Dim Pos As Integer
    Dim GlobalId As Integer
    Dim DancerId As Integer
    Dim Name As String = String.Empty
    Dim Id As String = String.Empty
    Dim Xsel, Ysel As Single

    Dim Xfrom, YFrom As Integer
    Dim XTo, YTo As Integer

    Dim DoThis As Boolean

    Try
      Dim Pd As PrintDocument = CType(sender, PrintDocument)

      e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

      ' Right edge of the grid and the end point of every horizontal line; with XUpperLeft 20,
      ' NCol 3 and XDelta 250 it is 770.
      Dim XMax As Integer = LocalConfig.XUpperLeft + LocalConfig.NCol * LocalConfig.XDelta

      Dim Refresh As New clsRefresh

#Region "Vertical Lines"
        ' Draws one more line than there are columns, each running the full NRow height even when
        ' the page holds fewer rows; YFrom briefly holds the grid's bottom edge here.
        If LocalDrawGridLinesFlag Then
          YTo = LocalConfig.YUpperLeft
          YFrom = LocalConfig.YUpperLeft + LocalConfig.NRow * LocalConfig.YDelta
          For I = 1 To LocalConfig.NCol + 1
            XTo = LocalConfig.XUpperLeft + (I - 1) * LocalConfig.XDelta
            PrintDocumentRout.PdDrawLine(e, XTo, YTo, XTo, YFrom, Color.Black, 1)
          Next I
        End If
#End Region

        ' Starting at the last column of row 0 makes the first increment below wrap to column 1 of
        ' row 1.
        Dim Row = 0
        Dim Col = LocalConfig.NCol
        ' Turns the skip count into the cell just before the first label. With NCol 3 and NSKip 4,
        ' ISkipRow is 1 and ISkipCol is 1, so Row is 2 and Col is 1, and the first label lands in
        ' row 2, column 2, after four empty cells. With NSKip 3, Col becomes 0 and the label lands
        ' in row 2, column 1.
        If NSKip > 0 Then
          Dim ISkipRow = NSKip \ LocalConfig.NCol
          Dim ISkipCol = NSKip - ISkipRow * LocalConfig.NCol

          Row = ISkipRow + 1
          Col = ISkipCol

          ' Clearing it makes the skip apply to the first page only; another run of the same
          ' document without a new GetNSKip also starts at the first cell.
          NSKip = 0
        End If

        Do While ISelectedArray < NSelectedArray
          Refresh.TryDoEvents()
          I = ISelectedArray
          ISelectedArray += 1

#Region "Check TopTenOnly"
          ' Only the ten listed actions pass, since their empty Case bodies leave DoThis True. A
          ' filtered item takes no grid cell because the loop continues before Col advances.
          DoThis = True
          If SelectedWhat = EnumWhat.FunctionCode Then
            If LocalTopTenOnlyFlag Then
              Select Case FunctionBarCodeDataRout.BarCodeActionFromFunctionIndex(ISelectedArray)
                Case FunctionBarCodeDataRout.BarcodeAction.HN
                Case FunctionBarCodeDataRout.BarcodeAction.MGOB
                Case FunctionBarCodeDataRout.BarcodeAction.REC
                Case FunctionBarCodeDataRout.BarcodeAction.RM
                Case FunctionBarCodeDataRout.BarcodeAction.SCUR
                Case FunctionBarCodeDataRout.BarcodeAction.SPECIAL
                Case FunctionBarCodeDataRout.BarcodeAction.R
                Case FunctionBarCodeDataRout.BarcodeAction.HR

                Case FunctionBarCodeDataRout.BarcodeAction.SCRD
                Case FunctionBarCodeDataRout.BarcodeAction.HR2Unison
                Case Else
                  'other cases not returned for operations in top ten
                  DoThis = False
              End Select
            End If
          End If
          If Not DoThis Then Continue Do

          'since did not continue
          Col += 1
          If Col > LocalConfig.NCol Then 'wrap
            Col = 1
            Row += 1

            ' Row is now NRow + 1, so YFrom is the bottom edge of the last row, and the closing
            ' line is drawn there before leaving the page.
            If Row > LocalConfig.NRow Then 'will print on a subsequent page [since calling e.HasMorePages below]
              YFrom = LocalConfig.YUpperLeft + (Row - 1) * LocalConfig.YDelta
              If LocalDrawGridLinesFlag Then
                XTo = LocalConfig.XUpperLeft
                PrintDocumentRout.PdDrawLine(e, XTo, YFrom, XMax, YFrom, Color.Black, 1)
              End If

              ' Undoes this call's advance so the item that did not fit becomes the first one on
              ' the next page.
              ISelectedArray -= 1

              e.HasMorePages = True
              Exit Sub
            End If
          End If

          ' Top edge of the current row; the line is drawn for each label placed, so a row of
          ' three labels draws it three times.
          YFrom = LocalConfig.YUpperLeft + (Row - 1) * LocalConfig.YDelta
          If LocalDrawGridLinesFlag Then
            XTo = LocalConfig.XUpperLeft
            PrintDocumentRout.PdDrawLine(e, XTo, YFrom, XMax, YFrom, Color.Black, 1)
          End If

          ' Label origin inside the cell; for Col 2 with XUpperLeft 20, XDelta 250 and XIndent 10,
          ' Xsel is 280.
          Xsel = LocalConfig.XUpperLeft + (Col - 1) * LocalConfig.XDelta + LocalConfig.XIndent
          Ysel = YFrom + LocalConfig.YIndent
#End Region
#Region "print barcodes in SelectedOption(I) into name and id  + band for barcode"

          ' For table and global items the id is the text before the first colon: "123:Jane Doe"
          ' gives Pos 4 and an id of 123. An item with no colon passes a negative length to Mid,
          ' which throws, and the Catch below ends the page without setting HasMorePages.
          Select Case SelectedWhat
            Case EnumWhat.DancerTable
              FullLine = SelectedArray(I)
              Pos = InStr(FullLine, ":")
              DancerId = Convert.ToInt32(Mid(FullLine, 1, Pos - 1))
              FunctionBarCodeDataRout.GetBarcodeInfoFromDancerId(DancerId, BarcodeText, Name, Id, 0)
            Case EnumWhat.FunctionCode
              ' Function codes use the 1-based ISelectedArray, and the id shown is the barcode
              ' text itself.
              BarcodeText = FunctionBarCodeDataRout.BarCodeTextFromFunctionIndex(ISelectedArray)
              Name = FunctionBarCodeDataRout.FunctionBarCodeData(ISelectedArray).Prose
              Id = FunctionBarCodeDataRout.BarCodeTextFromFunctionIndex(ISelectedArray)
            Case EnumWhat.GlobalDatabase
              FullLine = SelectedArray(I)
              Pos = InStr(FullLine, ":")
              GlobalId = Convert.ToInt32(Mid(FullLine, 1, Pos - 1))
              BarcodeText = FunctionBarCodeDataRout.BarCodeTextFromGlobalId(GlobalId)
              Name = GlobalDatabaseX.GlobalFullNameFromGlobalId(GlobalId)
              ' GlobalId 42 shows as "GID: 42".
              Id = "GID: " & GlobalId.ToString
            Case Else
              MsgBox("SelectedWhat = " & SelectedWhat)
          End Select

          ' A height below 10 leaves the box at PBOX_DEFAULT_HEIGHT or at whatever size the
          ' previous Code 128 image gave it.
          If LocalConfig.BarcodeHeight >= 10 Then
            PBox.Height = LocalConfig.BarcodeHeight
          End If

          Select Case SelectedBarcodeType
            Case 1
              BarcodeRoutX.Barcode39Draw(BarcodeText, PBox, LocalConfig.FontForId, 1)
            Case 2
              ' The box takes the rendered image's size, and later steps read that size as the
              ' barcode height.
              PBox.Image = GenCode128.Code128Rendering.MakeBarcodeImage(BarcodeText, SQROTX.Bar128Width, True)
              PBox.Size = PBox.Image.Size
            Case Else
              MsgBox("SelectedBarcodeType = " & SelectedBarcodeType)
          End Select

          ' Stretches the rendered image to the configured height while keeping the box width, so
          ' either barcode type prints exactly BarcodeHeight tall.
          If LocalConfig.BarcodeHeight >= 10 Then
            PBox.Image = ImageResizeX.ImageResize(PBox.Image, New System.Drawing.Size(PBox.Width, LocalConfig.BarcodeHeight), False)
            PBox.Size = PBox.Image.Size
          End If

          ' Height of one line of the name font, measured on a single capital letter and used to
          ' step down past the name.
          Dim L1Size As SizeF = e.Graphics.MeasureString("M", LocalConfig.FontForName)
          Dim HeightOfLineOfText As Integer = CInt(L1Size.Height)

          'draw the name
          PrintDocumentRout.PdDrawString(e, LocalConfig.FontForName, LocalConfig.ColorForName, Xsel, Ysel, Name)

          'move down a line and the pad1
          Select Case SelectedBarcodeType
            ' Code 128 gets 5 extra units between the name and the bars.
            Case 1
              Ysel += (HeightOfLineOfText + LocalConfig.Pad1)
            Case 2
              Ysel += (HeightOfLineOfText + 5 + LocalConfig.Pad1)
          End Select

          'draw the barcode
          Dim XselTemp As Single = Xsel
          ' A Code 128 image with bars wider than 1 is moved back to the cell's left edge, giving
          ' the wider image the indent's width as extra room.
          If SelectedBarcodeType = 2 AndAlso SQROTX.Bar128Width > 1 Then XselTemp -= LocalConfig.XIndent
          PrintDocumentRout.PdDrawImage(e, XselTemp, Ysel, PBox.Image, 1.0F)

          'move down height of barcode
          Ysel += PBox.Height

          'print id, if necessary
          Select Case LocalIdNumberPosition
            ' Position 1 puts the id below the bars. Code 39 moves it up 11 units and Code 128
            ' down 5, then Pad2 is added. Ysel ends below the id, so an extra line follows it.
            Case 0 'no ID number
            Case 1 'under name
              Select Case SelectedBarcodeType
                Case 1
                  Ysel -= 11
                Case 2
                  Ysel += 5
              End Select

              Ysel += LocalConfig.Pad2

              PrintDocumentRout.PdDrawString(e, LocalConfig.FontForId, LocalConfig.ColorForId, Xsel, Ysel, Id)

              Ysel += LocalConfig.FontForId.Height
            Case 2 'right of the name
              'print id
              Id = Id.Trim

              ' Position 2 right-aligns the id 5 units inside the cell's right edge. With
              ' XUpperLeft 20, Col 2 and XDelta 250 the edge is 520 and XTo1 is 515, so an id 40
              ' wide starts at 475.
              Dim XTo1 As Single = LocalConfig.XUpperLeft + Col * LocalConfig.XDelta - 5

              Dim XStringSize As SizeF = e.Graphics.MeasureString(Id, LocalConfig.FontForId)
              XselTemp = XTo1 - XStringSize.Width
              ' Built from the cell top plus YIndent plus 2, not from Ysel, so the id sits level
              ' with the name.
              Dim YselTemp As Single = LocalConfig.YUpperLeft + LocalConfig.YIndent + (Row - 1) * LocalConfig.YDelta + 2
              PrintDocumentRout.PdDrawString(e, LocalConfig.FontForId, LocalConfig.ColorForId, XselTemp, YselTemp, Id)
          End Select
          ' Drawn Pad3 below the last element: the id for position 1, otherwise the barcode.
          If LocalExtraLine.Length > 0 Then
            Ysel += LocalConfig.Pad3
            PrintDocumentRout.PdDrawString(e, LocalConfig.FontForExtraLine, LocalConfig.ColorForExtraLine, Xsel, Ysel, LocalExtraLine)
          End If

        Loop

#End Region

#Region "Last Horiz Line"
        'finish off page
        If Row > 0 Then
          ' Bottom edge of the last row used on this page; Row stays 0 only when no cell was used
          ' or skipped, and then no line is drawn.
          YTo = LocalConfig.YUpperLeft + Row * LocalConfig.YDelta
          If LocalDrawGridLinesFlag Then
            XFrom = LocalConfig.XUpperLeft
            PrintDocumentRout.PdDrawLine(e, XFrom, YTo, XMax, YTo, Color.Black, 1)
          End If
        End If
        ' Every item has been placed, so this page is the last.
        e.HasMorePages = False
        NetMisc.DoEvents()
#End Region
      Refresh = Nothing

    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Creates the shared box once and resets its height, so a size left by an earlier run does not
  ''' carry into this one.
  ''' </summary>
  Private Sub PBoxInit()
    If PBox Is Nothing Then PBox = New PictureBox
    PBox.Height = PBOX_DEFAULT_HEIGHT
  End Sub

#Region "Current Rotation All"
  ''' <summary>
  ''' Prints every dancer in the rotation whose id is stored under the registry value
  ''' DynamicRotationId; a missing or non-positive id returns silently. Items are ordered by first,
  ''' then last name and stored as "DancerId:First Last". The id position comes from
  ''' SQROTX.IdNumberPosition, not a parameter, and ExtraLine is kept only when ConfigurationId is
  ''' positive. With OutputToTsvFlag set, nothing is printed.
  ''' </summary>
  Public Sub BarCurrentRotationAll(ByVal BarcodeType As Integer, ByVal DrawGridLinesFlag As Boolean, ByVal SkipNLabelsFlag As Boolean, ByVal ConfigurationId As Integer, ByVal ExtraLine As String, ByVal OutputToTsvFlag As Boolean)
    Dim GotRotationsFlag As Boolean
    Dim RotationId As Integer
    Dim Dancer As String = ""
    Dim DancerId As Integer
    Dim First As String
    Dim Last As String
    Dim Short1 As String
    Dim NData As Integer
    Dim Rs As dao.Recordset
    Dim Sql As String
    Try
      LocalDrawGridLinesFlag = DrawGridLinesFlag
      LocalSkipNLabelsFlag = SkipNLabelsFlag
      LocalConfig = FunctionBarCodeDataRout.BarcodeConfigurationReadById(ConfigurationId)
      If ConfigurationId <= 0 Then
        LocalExtraLine = String.Empty
      Else
        LocalExtraLine = ExtraLine
      End If
      LocalTopTenOnlyFlag = False
      LocalIdNumberPosition = SQROTX.IdNumberPosition

      PBoxInit()

      RotationId = RegistryX.RegistryReadInt32("DynamicRotationId", -1)
      If RotationId <= 0 Then Exit Sub

      Sql = "SELECT RotDancerTable.SingleName, RotDancerTable.ShortName, RotDancerTable.DancerId, DancerTable.FirstName, DancerTable.LastName " &
            "FROM RotDancerTable " &
            "LEFT JOIN DancerTable ON DancerTable.DancerId = RotDancerTable.DancerId " &
            "WHERE RotationId = " & RotationId
      Sql += " ORDER BY DancerTable.FirstName ASC, DancerTable.LastName"
      Rs = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, Sql, GotRotationsFlag, 0)
      If GotRotationsFlag Then Exit Sub

      NData = Rs.RecordCount
      If NData <= 0 Then
        DatabaseRout2X.RecordsetClose(Rs)
        MyMsgBox2NoReturn("Rotation is empty", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
        Exit Sub
      End If

      ' Zero-based with exactly NData slots, filled in recordset order, which is the order
      ' MePrintPage walks it from 0.
      ReDim SelectedArray(NData - 1)
      Dim I As Integer = -1
      Rs.MoveFirst()

      Do While Not Rs.EOF
        I += 1
        DancerId = RsGet_Int32OrNegOne(Rs, "DancerId")
        Short1 = RsGet_TextOrEmpty(Rs, "ShortName")
        First = RsGet_TextOrEmpty(Rs, "FirstName")
        Last = RsGet_TextOrEmpty(Rs, "LastName")

        ' DancerId 57 with First "Ann" and an empty Last gives "57:Ann"; Trim drops the space an
        ' empty name part leaves.
        SelectedArray(I) = DancerId & ":" & (First & " " & Last).Trim

        Rs.MoveNext()
      Loop
      DatabaseRout2X.RecordsetClose(Rs)

      SelectedBarcodeType = BarcodeType
      SelectedWhat = EnumWhat.DancerTable

      'close off
      NSelectedArray = SelectedArray.Length

      If OutputToTsvFlag Then
        MsgBox("** not yet supported")
      Else
        MePrintSelected("All Dancers from Current Rotation - " & RotationDescriptionFromRotationId(RotationId, 0))
      End If
    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try
  End Sub

  ''' <summary>
  ''' Lets the user pick dancers from the current rotation and returns the picker's result, or an
  ''' empty string on any early exit or error. Each row holds five colon fields,
  ''' DancerId:First:Last:DancerId:GlobalId, and its leading DancerId has the form MePrintPage reads
  ''' for table items.
  ''' </summary>
  Public Function BarCurrentRotationSelected() As String
    'returns dancers selected in current rotation
    Dim OkFlag As Boolean
    Dim DancerId As Integer
    Dim First As String
    Dim Last As String
    Dim Dancer As String = ""
    Dim I As Integer
    Dim NData As Integer
    Dim Rs As dao.Recordset
    Dim Sql As String
    Dim GotRotationsFlag As Boolean
    Dim Short1 As String
    Dim GlobalId As Integer
    Dim RotationId As Integer
    Dim DancerArray() As String

    Try

      RotationId = RegistryX.RegistryReadInt32("DynamicRotationId", -1)
      If RotationId <= 0 Then GoTo GetOut

      Sql = "SELECT RotDancerTable.SingleName, RotDancerTable.ShortName, RotDancerTable.DancerId, DancerTable.GlobalId, DancerTable.FirstName, DancerTable.LastName " &
            "FROM RotDancerTable " &
            "LEFT JOIN DancerTable ON DancerTable.DancerId = RotDancerTable.DancerId " &
            "WHERE RotationId = " & RotationId
      Sql += " ORDER BY DancerTable.FirstName ASC, DancerTable.LastName"
      Rs = DatabaseRout2X.RecordsetOpenSql(RotationDatabase, Sql, GotRotationsFlag, 0)
      If GotRotationsFlag Then GoTo GetOut

      NData = Rs.RecordCount
      If NData <= 0 Then
        DatabaseRout2X.RecordsetClose(Rs)
        MyMsgBox2NoReturn("Rotation is empty", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
        GoTo GetOut
      End If

      ' Sized NData + 1 so rows fill indices 1 through NData, matching the 1 and NData passed to
      ' the picker; index 0 stays unused.
      ReDim DancerArray(NData)
      I = 0
      Rs.MoveFirst()

      Do While Not Rs.EOF
        I += 1
        DancerId = RsGet_Int32OrNegOne(Rs, "DancerId")
        Short1 = RsGet_TextOrEmpty(Rs, "ShortName")
        GlobalId = RsGet_Int32OrNegOne(Rs, "GlobalId")
        First = RsGet_TextOrEmpty(Rs, "FirstName")
        Last = RsGet_TextOrEmpty(Rs, "LastName")

        DancerArray(I) = DancerId & ":" & First & ":" & Last & ":" & DancerId & ":" & GlobalId
        Rs.MoveNext()
      Loop
      DatabaseRout2X.RecordsetClose(Rs)

      ' One label per colon field, with the leading id marked hidden.
      Dim SortKey As String = "hidden:First:Last:ID:GID"
      CollectionSelectRoutX.CollectionSelectItemFromStringArray("Current Rotation - Select Dancers", DancerArray, 1, NData, SortKey, Dancer, OkFlag, MyMsgBox2X.MMB2.FIND_RECORD, 217, 0, "")
      If Not OkFlag Then GoTo GetOut

      BarCurrentRotationSelected = Dancer
      Exit Function
    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try

' Reached by each GoTo and also after a caught exception, since the Catch falls through to here.
GetOut:
    BarCurrentRotationSelected = String.Empty

  End Function
#End Region
#Region "Dancer Table"
  ''' <summary>
  ''' Lets the user pick from the whole DancerTable and returns the picker's result, or an empty
  ''' string on early exit or error. Each row carries seven colon fields: the leading id, first and
  ''' last name, the id again, flags in prose, group-mask text and GlobalId.
  ''' </summary>
  Public Function BarDancerTableSelected() As String
    Dim OkFlag, FlagsOk As Boolean
    Dim DancerId As Integer
    Dim Id As String
    Dim First As String
    Dim Last As String
    Dim Flags As String
    Dim Dancer As String = ""
    Dim I As Integer
    Dim NData As Integer
    Dim Rs As dao.Recordset
    Dim DancerArray() As String
    Dim GlobalId As Integer
    Dim GroupMask As Integer
    Dim GroupMaskStr As String
    Dim NFlagTypes As Integer
    Dim FlagType() As Integer
    Dim FlagTypeStr() As String

    Try
      ' The open counts as failed when OkFlag comes back True; the same flag is reused for the
      ' picker, where True means a choice was made.
      Rs = DatabaseRout2X.RecordsetOpenTable(RotationDatabase, "DancerTable", OkFlag, 0)
      If OkFlag Then GoTo GetOut

      NData = Rs.RecordCount
      If NData <= 0 Then
        DatabaseRout2X.RecordsetClose(Rs)
        MyMsgBox2NoReturn("Dancer Table is empty", MsgBoxStyle.OkOnly, "", MyMsgBox2X.MMB2.NONE, 0, 0, 0, "", "", "")
        GoTo GetOut
      End If

      ' The flag arrays start with one empty slot, so they are never Nothing when handed to
      ' GenreGetData.
      ReDim FlagType(0)
      FlagType(0) = 0
      ReDim FlagTypeStr(0)
      FlagTypeStr(0) = ""
      DancerFlags.GenreGetData(NFlagTypes, FlagType, FlagTypeStr)

      ReDim DancerArray(NData)
      I = 0
      Rs.MoveFirst()

      Do While Not Rs.EOF
        I += 1
        DancerId = RsGet_Int32OrNegOne(Rs, "DancerId")
        Id = RsGet_TextOrEmpty(Rs, "ShortName")
        First = RsGet_TextOrEmpty(Rs, "FirstName")
        Last = RsGet_TextOrEmpty(Rs, "LastName")
        GlobalId = RsGet_Int32OrNegOne(Rs, "GlobalId")
        Flags = DancerFlags.FlagsStringToProse(RsGet_TextOrEmpty(Rs, "FlagsString"), NFlagTypes, FlagType, FlagTypeStr)
        ' Rows with no positive GlobalId skip the GlobalTable lookup and show an empty group mask.
        If GlobalId <= 0 Then
          GroupMaskStr = String.Empty
        Else
          GroupMask = DbsGetCellValueInteger(RotationDatabase, "GlobalTable", "GlobalId", GlobalId, "GroupMask")
          GroupMaskStr = GroupMaskToGroupMaskStr(GroupMask)
        End If

        DancerArray(I) = DancerId & ":" & First & ":" & Last & ":" & DancerId & ":" & Flags & ":" & GroupMaskStr & ":" & GlobalId
        Rs.MoveNext()
      Loop
      DatabaseRout2X.RecordsetClose(Rs)

      Dim SortKey As String = "hidden:First:Last:ID:Flags:GroupMask:GID"
      CollectionSelectRoutX.CollectionSelectItemFromStringArray("Dancer Table - Select Dancers", DancerArray, 1, NData, SortKey, Dancer, OkFlag, MyMsgBox2X.MMB2.FIND_RECORD, 217, 0, "")
      If Not OkFlag Then GoTo GetOut

      BarDancerTableSelected = Dancer
      Exit Function
    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try

GetOut:
    BarDancerTableSelected = String.Empty
  End Function
#End Region
#Region "Function Codes All"
  ''' <summary>
  ''' Prints the function barcodes without filling SelectedArray. NSelectedArray is the function
  ''' count, and MePrintPage addresses each code by its 1-based index. With TopTenOnlyFlag set, only
  ''' the ten actions listed in MePrintPage get a cell, and the preview title says so.
  ''' </summary>
  Public Sub BarFunctionCodesAll(ByVal BarcodeType As Integer, ByVal DrawGridLinesFlag As Boolean, ByVal SkipNLabelsFlag As Boolean, ByVal ConfigurationId As Integer, ByVal IdNumberPosition As Integer, ByVal ExtraLine As String, ByVal TopTenOnlyFlag As Boolean)
    Try
      LocalDrawGridLinesFlag = DrawGridLinesFlag
      LocalSkipNLabelsFlag = SkipNLabelsFlag
      LocalConfig = FunctionBarCodeDataRout.BarcodeConfigurationReadById(ConfigurationId)
      LocalIdNumberPosition = IdNumberPosition
      If ConfigurationId <= 0 Then
        LocalExtraLine = String.Empty
      Else
        LocalExtraLine = ExtraLine
      End If
      LocalTopTenOnlyFlag = TopTenOnlyFlag

      PBoxInit()

      SelectedWhat = EnumWhat.FunctionCode
      SelectedBarcodeType = BarcodeType

      'close off
      NSelectedArray = FunctionBarCodeDataRout.N_FUNCTION_BAR_CODE
      If LocalTopTenOnlyFlag Then
        MePrintSelected("Top Ten Function Barcodes")
      Else
        MePrintSelected("All Function Barcodes")
      End If

    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try
  End Sub
#End Region
#Region "Global Id List"
  ''' <summary>
  ''' Asks for a comma-separated list of Global IDs and returns tab-joined items of the form
  ''' "GlobalId:Name", with the literal word Name after the colon. MePrintPage reads only the number
  ''' before the colon and looks the name up itself. Returns an empty string on cancel, empty input
  ''' or error.
  ''' </summary>
  Public Function BarGlobalIdList() As String
    Dim GotFlag As Boolean
    Dim GlobalId As Integer
    Dim InString As String
    Dim Dancer As String = ""
    Dim I As Integer
    Dim NData As Integer
    Dim S() As String

    Try
      'Get list of GlobalIds as one line, where separated by commas
      InString = String.Empty
      BigEditX.BigEditString("Select dancers by list of Global IDs", InString, -1, BigEditX.EnumBigEditIconIndex.PENCIL, GotFlag, 10832, "Enter Global IDs, separated by commas:")
      If Not GotFlag OrElse InString.Length <= 0 Then GoTo GetOut

      'Make sure Global Table is up to date

      GlobalDatabaseX.GlobalIdListUpdate()

      ' Tokens are read from index 1 up to S.Length - 1, so index 0 of the result is not used.
      ' Tokens "12" and "40" give "12:Name", a tab, then "40:Name".
      S = FindTok3X.FindTok3(InString, ",", 65)
      NData = S.Length - 1

      Dancer = ""

      For I = 1 To NData
        GlobalId = NetMisc.ValInt32(S(I))
        If Dancer.Length > 0 Then Dancer &= vbTab
        Dancer &= GlobalId & ":Name"
      Next I

      BarGlobalIdList = Dancer
      Exit Function
    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try

GetOut:
    BarGlobalIdList = String.Empty
  End Function

#End Region
#Region "Multiple"

  ''' <summary>
  ''' Asks for a skip count only when LocalSkipNLabelsFlag is set; otherwise it stays 0. The upper
  ''' limit is one less than the cells on a page, so at least one cell stays free: 10 rows by 3
  ''' columns allow 0 to 29. LocalConfig must already be loaded.
  ''' </summary>
  Public Sub GetNSKip()
    'called from MePrintSelected
    NSKip = 0
    Dim GotFlag As Boolean
    If LocalSkipNLabelsFlag Then
      Try
        Dim Hi As Integer = LocalConfig.NRow * LocalConfig.NCol - 1
        AskIntNewX.AskInt32("Skip N Labels", "Enter # of labels to skip:", NSKip, GotFlag, 0, Hi, 246, AskIntNewX.Ask2IconIndex.NONE)
      Catch ex As Exception
        ExceptionRout.ExceptionMessage(ex, "")
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Prints a tab-separated list of items of the given kind. For table and global items, each piece
  ''' must start with an integer id and a colon. An empty SelectedStr still splits into one empty
  ''' item. ExtraLine is kept only when ConfigurationId is positive, and the top-ten filter is
  ''' switched off.
  ''' </summary>
  Public Sub BarDoMultiple(ByVal SelectedStr As String, ByVal What As EnumWhat, ByVal BarcodeType As Integer, ByVal DrawGridLinesFlag As Boolean, ByVal SkipNLabelsFlag As Boolean, ByVal ConfigurationId As Integer, ByVal IdNumberPosition As Integer, ByVal ExtraLine As String)
    'Form1 calls this routine, so this routine is public, otherwise, private
    Try
      LocalDrawGridLinesFlag = DrawGridLinesFlag
      LocalSkipNLabelsFlag = SkipNLabelsFlag
      LocalConfig = FunctionBarCodeDataRout.BarcodeConfigurationReadById(ConfigurationId)
      LocalIdNumberPosition = IdNumberPosition
      If ConfigurationId <= 0 Then
        LocalExtraLine = String.Empty
      Else
        LocalExtraLine = ExtraLine
      End If
      LocalTopTenOnlyFlag = False

      PBoxInit()

      SelectedBarcodeType = BarcodeType
      SelectedWhat = What
      SelectedArray = Split(SelectedStr, vbTab)
      NSelectedArray = SelectedArray.Length

      MePrintSelected("Selected Dancers")

    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try
  End Sub
#End Region

#Region "output to tsv"
  ''' <summary>
  ''' Writes one line per item to a user-chosen file, by default BarcodeData.tsv in the app-data
  ''' folder, then reports the file as created. Each line holds the barcode text, name and id,
  ''' separated by tabs. Items are parsed as in MePrintPage, but function codes are looked up by the
  ''' 0-based loop index. The top-ten filter reads LocalTopTenOnlyFlag as the most recent print
  ''' entry point left it.
  ''' </summary>
  Public Sub BarDoMultipleToTsv(ByVal SelectedStr As String, ByVal What As EnumWhat)
    Dim GotPath As Boolean
    Dim Temp As String
    Dim GlobalId As Integer
    Dim Id As String
    Dim OpenErrorFlag As Boolean
    Dim Pos As Integer
    Dim Value As Integer
    Dim PathName As String
    Dim Name As String
    Dim FullName As String
    Dim S As String
    Dim Tw As TextWriter

    Try
      PathName = FileRoutX.FolderAndFilename(AppDataFolderX.AppDataFolder, "BarcodeData.tsv")
      GetPathX.GetOutputPathname("output file", PathName, ".TSV", 1, GotPath, 0)
      If Not GotPath Then Exit Sub

      Tw = TextWriterRout.TextWriterOpen(PathName, OpenErrorFlag, 0)
      If OpenErrorFlag Then Exit Sub

      SelectedArray = Split(SelectedStr, vbTab)
      NSelectedArray = SelectedArray.Length
      SelectedWhat = What

      Temp = String.Empty
      Id = String.Empty
      Name = String.Empty

      ' The shared ISelectedArray field is the loop variable, so after a full loop it holds
      ' NSelectedArray.
      For ISelectedArray = 0 To NSelectedArray - 1
        ' Pos holds the item index first and is then reused for the colon position inside the
        ' item.
        Pos = ISelectedArray

#Region "Check TopTenOnly"
        Dim DoThis As Boolean = True
        If SelectedWhat = EnumWhat.FunctionCode Then
          If LocalTopTenOnlyFlag Then
            Select Case FunctionBarCodeDataRout.BarCodeActionFromFunctionIndex(ISelectedArray)
              Case FunctionBarCodeDataRout.BarcodeAction.HN
              Case FunctionBarCodeDataRout.BarcodeAction.MGOB
              Case FunctionBarCodeDataRout.BarcodeAction.REC
              Case FunctionBarCodeDataRout.BarcodeAction.RM
              Case FunctionBarCodeDataRout.BarcodeAction.SCUR
              Case FunctionBarCodeDataRout.BarcodeAction.SPECIAL
              Case FunctionBarCodeDataRout.BarcodeAction.R
              Case FunctionBarCodeDataRout.BarcodeAction.HR
              Case FunctionBarCodeDataRout.BarcodeAction.SCRD
              Case FunctionBarCodeDataRout.BarcodeAction.HR2Unison
              Case Else
                'other cases not returned for operations in top ten
                DoThis = False
            End Select
          End If
        End If

        If Not DoThis Then Continue For
#End Region
#Region "print barcodes in SelectedOption(I) into name and id  + band for barcode"

        Select Case SelectedWhat
          Case EnumWhat.DancerTable
            FullName = SelectedArray(Pos)
            Pos = InStr(FullName, ":")
            Value = Convert.ToInt32(Mid(FullName, 1, Pos - 1))
            FunctionBarCodeDataRout.GetBarcodeInfoFromDancerId(Value, Temp, Name, Id, 0)
          Case EnumWhat.FunctionCode
            Temp = FunctionBarCodeDataRout.BarCodeTextFromFunctionIndex(ISelectedArray)
            Name = FunctionBarCodeDataRout.FunctionBarCodeData(ISelectedArray).Prose
            Id = FunctionBarCodeDataRout.BarCodeTextFromFunctionIndex(ISelectedArray)
          Case EnumWhat.GlobalDatabase
            FullName = SelectedArray(Pos)
            Pos = InStr(FullName, ":")
            GlobalId = Convert.ToInt32(Mid(FullName, 1, Pos - 1))
            Temp = FunctionBarCodeDataRout.BarCodeTextFromGlobalId(GlobalId)
            Name = GlobalDatabaseX.GlobalFullNameFromGlobalId(GlobalId)
            Id = "GID: " & GlobalId.ToString
          Case Else
            MsgBox("SelectedWhat = " & SelectedWhat)
        End Select

        ' A global item 42 writes its barcode text, a tab, the full name, a tab and "GID: 42".
        S = Temp & vbTab & Name & vbTab & Id
        Tw.WriteLine(S)
#End Region

      Next ISelectedArray

      TextWriterRout.TextWriterClose(Tw)

      OutputFileCreatedX.OutputFileCreated("", "Barcode Data", PathName, 0)
    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try
  End Sub
#End Region

#Region "Database"
  ''' <summary>
  ''' Lets the user pick from the global database and returns the picker's result, or an empty
  ''' string on early exit or error. Rows hold GlobalId:First:Last:GroupMaskText:GlobalId. The mouse
  ''' pointer is pushed before the record loop and restored after it.
  ''' </summary>
  Public Function BarGlobalDatabaseSelected() As String
    Dim NData As Integer
    Dim OkFlag As Boolean

    Dim GlobalId As Integer
    Dim First As String
    Dim Last As String
    Dim Dancer As String = ""
    Dim I As Integer
    Dim DancerArray() As String
    Dim Record As dao.Recordset
    Dim [Short] As String
    Dim GroupMask As Integer
    Dim GroupMaskStr As String

    Try
      Record = GlobalDatabaseX.GlobalDatabaseOpenExisting(NData, OkFlag)
      If OkFlag Then GoTo GetOut

      MousePointerX.MousePushOld()

      ' Index 0 stays unused; rows fill 1 through NData, the range passed to the picker.
      ReDim DancerArray(NData)
      I = 0
      Record.MoveFirst()

      Do While Not Record.EOF
        I += 1
        GlobalId = RsGet_Int32OrNegOne(Record, "GlobalId")
        Last = RsGet_TextOrEmpty(Record, "LastName")
        First = RsGet_TextOrEmpty(Record, "FirstName")
        [Short] = RsGet_TextOrEmpty(Record, "ShortName")
        ' This value is replaced by a lookup in the rotation database's GlobalTable whenever
        ' GlobalId is positive; otherwise the group-mask text stays empty.
        GroupMask = RsGet_Int32OrZero(Record, "GroupMask")

        If GlobalId <= 0 Then
          GroupMaskStr = String.Empty
        Else
          GroupMask = DbsGetCellValueInteger(RotationDatabase, "GlobalTable", "GlobalId", GlobalId, "GroupMask")
          GroupMaskStr = GroupMaskToGroupMaskStr(GroupMask)
        End If

        DancerArray(I) = GlobalId & ":" & First & ":" & Last & ":" & GroupMaskStr & ":" & GlobalId
        Record.MoveNext()
      Loop
      DatabaseRout2X.RecordsetClose(Record)

      MousePointerX.MousePopOld()

      Dim SortKey As String = "hidden:First:Last:GroupMask:GID"
      CollectionSelectRoutX.CollectionSelectItemFromStringArray("Global Database - Select Dancers", DancerArray, 1, NData, SortKey, Dancer, OkFlag, MyMsgBox2X.MMB2.FIND_RECORD, 217, 0, "")
      If Not OkFlag Then GoTo GetOut

      BarGlobalDatabaseSelected = Dancer
      Exit Function
    Catch ex As Exception
      ExceptionRout.ExceptionMessage(ex, "")
    End Try

GetOut:
    BarGlobalDatabaseSelected = String.Empty
  End Function
#End Region

End Module
End Namespace
