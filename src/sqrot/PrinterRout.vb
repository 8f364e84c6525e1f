Imports System.Drawing.Printing
Imports sqrot.CollectionSelectRoutX
Namespace sqrot
Module PrinterRout
    ''' <summary>
    ''' Registry value name under which the chosen printer is stored.
    ''' </summary>
    Const REG_GLOBAL_PRINTER_NAME = "GlobalPrinterName"           'Used in the registry, to tell the system what is the Global Active Printer Name
    Dim NeedToReadRegistryFlag As Boolean = True                  'Set to true. gets changed to false once the registry has been read
    Dim LocalPrinterName As String = String.Empty       'Keep local copy of printer name

    ''' <summary>
    ''' The registry is read only on the first call. Later calls return the cached name even if the
    ''' registry changes in the meantime.
    ''' </summary>
    Function GlobalPrinterNameGet() As String
        If NeedToReadRegistryFlag = True Then   'Read it the first time from the registry, then never again
            NeedToReadRegistryFlag = False
            LocalPrinterName = RegistryReadString(REG_GLOBAL_PRINTER_NAME, "")     'Read last name from registry
        End If
        Return LocalPrinterName
    End Function
    ''' <summary>
    ''' The cache and the registry are updated together so both hold the same name.
    ''' </summary>
    Private Sub GlobalPrinterNamePut(ByVal NewName As String)
        LocalPrinterName = NewName
        RegistryWriteString(REG_GLOBAL_PRINTER_NAME, LocalPrinterName) 'Place into registry
    End Sub
    ''' <summary>
    ''' Shows the chosen name only; nothing is stored here.
    ''' </summary>
    Sub PrinterChange()
        Dim CurrentPrinterName, NewPrinterName As String
        CurrentPrinterName = GlobalPrinterNameGet()
        NewPrinterName = PrinterSelect(CurrentPrinterName)            'Get new printer name
        If NewPrinterName <> CurrentPrinterName Then                      'If we changed the printer name
            If NewPrinterName.Length > 0 Then                           'If we actually got a printer name        
                MsgBox(NewPrinterName)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty string when nothing is selected or on error. The range 1 to Length - 1
    ''' matches PrinterList, whose slot 0 is empty.
    ''' </summary>
    Function PrinterSelect(ByVal InitialPrinterName As String) As String
        Dim PrinterName As String
        Dim SelectedFlag As Boolean
        Dim PrinterNames() As String
        Try

            PrinterName = InitialPrinterName                                    'Initial Printer Name
            PrinterNames = PrinterList()                                        'Get list of available printers
            CollectionSelectItemFromStringArray("Select Printer", _
                                          PrinterNames, _
                                          1, PrinterNames.Length - 1, "Printer", PrinterName, SelectedFlag, _
                                          MyMsgBox2X.MMB2.FIND_RECORD, 18, 0, "")
            If SelectedFlag = True Then
                Return PrinterName
            End If

        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try

        Return String.Empty
    End Function

    Sub GlobalPrinterNameEdit()
        Try
            Dim NewPrinterName As String

            NewPrinterName = PrinterSelect(GlobalPrinterNameGet())              'Get a valid Printer Name
            If NewPrinterName.Length > 0 Then                                   'If user did not cancel
                Call GlobalPrinterNamePut(NewPrinterName)
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' PrinterValidFlag stays False unless a name exists and the printer settings report it valid.
    ''' If no name is stored, the user is asked once first.
    ''' </summary>
    Sub PdUseGlobalPrinterName(ByVal PrintDocument1 As PrintDocument, ByRef PrinterValidFlag As Boolean)
        PrinterValidFlag = False
        Try
            If String.IsNullOrEmpty(GlobalPrinterNameGet()) = True Then          'If no global printer name defined yet
                GlobalPrinterNameEdit()                                          'Get a printer name
                If String.IsNullOrEmpty(GlobalPrinterNameGet()) = True Then Exit Sub 'If still no global printer name defined, exit
            End If

            With PrintDocument1.PrinterSettings                                 'Use Global Printer Name
                .PrinterName = GlobalPrinterNameGet()
                PrinterValidFlag = .IsValid
            End With

            If PrinterValidFlag = False Then
                MsgBox("Printer is invalid: " & GlobalPrinterNameGet())
            End If

        Catch ex As System.Exception
            ExceptionMessage(ex, "")

        End Try
    End Sub

    ''' <summary>
    ''' Slot 0 is always empty. Installed printers fill slots 1 to Count, sorted case-insensitively
    ''' in the current culture. With no printers the result is a single empty entry.
    ''' </summary>
    Function PrinterList() As String()
        Dim A(0) As String
        A(0) = String.Empty
        Dim PrinterCount As Integer = 0
        Try
            Dim PrinterName As String
            With System.Drawing.Printing.PrinterSettings.InstalledPrinters
                PrinterCount = .Count
                ReDim A(PrinterCount) 'allocate space to store printer data
                A(0) = String.Empty
                For I As Integer = 1 To PrinterCount
                    PrinterName = .Item(I - 1)
                    A(I) = PrinterName
                Next
            End With
            Array.Sort(A, 1, PrinterCount, StringComparer.CurrentCultureIgnoreCase)

        Catch ex As System.Exception

            ExceptionMessage(ex, "")

        End Try
        Return A
    End Function
End Module
End Namespace
