' Stands in for the browser engine (Internet Explorer) behind System.Windows.Forms.WebBrowser, which Mono has none of
' here: its Document stays Nothing and Document.Write throws. This control keeps the HTML the program writes or
' navigates to and shows it as plain text in a read-only TextBox: one line for each table row, paragraph or break,
' table cells split by tabs, links clickable. The types carry the names of WinForms' browser types and sit in the
' global namespace, so the program's unqualified WebBrowser, HtmlDocument, HtmlElement, ... find these before the
' imported WinForms ones. Members are those the program calls (WebBrowserRoutX, frmTipDisplay, frmMyWebBrowser,
' frmHelpDatabaseView); the DOM members reached late-bound through DomDocument and DomElement are in HtmlDocument.vb.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Public Class WebBrowser
    Inherits TextBox

    Public Event Navigating As WebBrowserNavigatingEventHandler
    Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler

    Private ReadOnly mDocument As HtmlDocument
    Private mUrl As New Uri("about:blank")
    Private ReadOnly History As New List(Of Uri)
    Private HistoryIndex As Integer = -1
    Private mPageSettings As PageSettings
    Private BaseFont As Font
    Private PageFont As Font
    Private ZoomPercent As Integer = 100
    Private FindText As String = String.Empty

    Public Property AllowWebBrowserDrop As Boolean = True
    Public Property IsWebBrowserContextMenuEnabled As Boolean = True
    ''' <summary>False turns off the Ctrl+F find prompt, as it turns off the browser's keys.</summary>
    Public Property WebBrowserShortcutsEnabled As Boolean = True

    Public Sub New()
        Multiline = True
        [ReadOnly] = True
        WordWrap = False
        HideSelection = False
        ScrollBars = ScrollBars.Both
        BackColor = Color.White
        mDocument = New HtmlDocument(Me)
    End Sub

    ''' <summary>Pages load at once, so the control is never busy and always complete.</summary>
    Public ReadOnly Property IsBusy As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property ReadyState As WebBrowserReadyState
        Get
            Return WebBrowserReadyState.Complete
        End Get
    End Property

    Public ReadOnly Property Document As HtmlDocument
        Get
            Return mDocument
        End Get
    End Property

    ''' <summary>The control itself: ExecWB is reached late-bound through it.</summary>
    Public ReadOnly Property ActiveXInstance As Object
        Get
            Return Me
        End Get
    End Property

    Public Property ScrollBarsEnabled As Boolean
        Get
            Return ScrollBars <> ScrollBars.None
        End Get
        Set(ByVal value As Boolean)
            ScrollBars = If(value, ScrollBars.Both, ScrollBars.None)
        End Set
    End Property

    Public Property Url As Uri
        Get
            Return mUrl
        End Get
        Set(ByVal value As Uri)
            Navigate(value)
        End Set
    End Property

    ''' <summary>The whole HTML of the page; setting it shows the given HTML as a new page.</summary>
    Public Property DocumentText As String
        Get
            Return mDocument.Html
        End Get
        Set(ByVal value As String)
            mUrl = New Uri("about:blank")
            mDocument.Load(value)
            RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(mUrl))
        End Set
    End Property

    ''' <summary>A path or a URL.</summary>
    Public Sub Navigate(ByVal urlString As String)
        If urlString.Contains("://") OrElse urlString.StartsWith("about:") Then
            Navigate(New Uri(urlString))
        Else
            Navigate(New Uri(Path.GetFullPath(urlString)))
        End If
    End Sub

    Public Sub Navigate(ByVal url As Uri)
        If Not Open(url) Then Exit Sub
        History.RemoveRange(HistoryIndex + 1, History.Count - HistoryIndex - 1)
        History.Add(url)
        HistoryIndex = History.Count - 1
    End Sub

    ''' <summary>
    ''' Raises Navigating, reads the page (a file, a web address or about:blank) and raises DocumentCompleted.
    ''' A page that can't be read shows the address and the error. False when a Navigating handler cancelled.
    ''' </summary>
    Private Function Open(ByVal url As Uri) As Boolean
        Dim e As New WebBrowserNavigatingEventArgs(url, String.Empty)
        RaiseEvent Navigating(Me, e)
        If e.Cancel Then Return False
        Dim Html As String = String.Empty
        Try
            If url.IsFile Then
                Html = File.ReadAllText(url.LocalPath)
            ElseIf url.Scheme <> "about" Then
                Using Client As New Net.WebClient With {.Encoding = System.Text.Encoding.UTF8}
                    Html = Client.DownloadString(url)
                End Using
            End If
        Catch ex As Exception
            Html = "<html><body><h3>" & Net.WebUtility.HtmlEncode(url.ToString) & "</h3><p>" &
                Net.WebUtility.HtmlEncode(ex.Message) & "</p></body></html>"
        End Try
        mUrl = url
        mDocument.Load(Html)
        ' An address ending in #name shows the page from that anchor.
        Dim Anchor As HtmlElement = If(url.Fragment.Length > 1, mDocument.All(url.Fragment.Substring(1)), Nothing)
        If Anchor IsNot Nothing Then Anchor.ScrollIntoView(True)
        RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(url))
        Return True
    End Function

    ''' <summary>A click on a link navigates to its address, relative to the page's.</summary>
    Friend Sub FollowLink(ByVal Href As String)
        Dim Target As Uri = Nothing
        If Uri.TryCreate(mUrl, Href, Target) OrElse Uri.TryCreate(Href, UriKind.Absolute, Target) Then Navigate(Target)
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        If e.Button <> MouseButtons.Left OrElse SelectionLength > 0 Then Exit Sub
        Dim Href As String = mDocument.LinkAt(CharAt(e.Location))
        If Href IsNot Nothing Then FollowLink(Href)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Cursor = If(mDocument.LinkAt(CharAt(e.Location)) Is Nothing, Cursors.IBeam, Cursors.Hand)
    End Sub

    ''' <summary>The character under a point, or -1 where the point is past the text (the TextBox gives the nearest one).</summary>
    Private Function CharAt(ByVal Point As Point) As Integer
        Dim I As Integer = Math.Min(GetCharIndexFromPosition(Point), TextLength - 1)
        If I < 0 Then Return -1
        Dim P As Point = GetPositionFromCharIndex(I)
        Return If(Point.Y < P.Y + Font.Height AndAlso Point.X < P.X + Font.Height, I, -1)
    End Function

    Public Function GoBack() As Boolean
        If HistoryIndex <= 0 OrElse Not Open(History(HistoryIndex - 1)) Then Return False
        HistoryIndex -= 1
        Return True
    End Function

    Public Function GoForward() As Boolean
        If HistoryIndex >= History.Count - 1 OrElse Not Open(History(HistoryIndex + 1)) Then Return False
        HistoryIndex += 1
        Return True
    End Function

    ''' <summary>No home page is set here: the blank page.</summary>
    Public Function GoHome() As Boolean
        Navigate(New Uri("about:blank"))
        Return True
    End Function

    ''' <summary>No search page is set here: the blank page.</summary>
    Public Function GoSearch() As Boolean
        Return GoHome()
    End Function

    ''' <summary>Pages load at once, so there is nothing to stop.</summary>
    Public Sub [Stop]()
    End Sub

    ''' <summary>Reads the page again, unless it was written by the program.</summary>
    Public Overrides Sub Refresh()
        If mUrl.Scheme <> "about" AndAlso Not mDocument.Writing Then Open(mUrl)
        MyBase.Refresh()
    End Sub

    ''' <summary>Reached late-bound through ActiveXInstance: command 63 (optical zoom) scales the text by Value percent.</summary>
    Public Sub ExecWB(ByVal CommandId As Integer, ByVal Options As Integer, ByVal Value As Object, ByVal Result As Object)
        If CommandId <> 63 Then Exit Sub
        ZoomPercent = CInt(Value)
        If PageFont Is Nothing Then PageFontSet(Nothing) Else FontApply()
    End Sub

    ''' <summary>
    ''' The page is shown in one font: the control's own, or the font-family, font-size, font-weight and font-style
    ''' of the given CSS declarations (those of the class holding most of the page's text).
    ''' </summary>
    Friend Sub PageFontSet(ByVal Css As String)
        If BaseFont Is Nothing Then BaseFont = Font
        PageFont = BaseFont
        If Css Is Nothing Then
            FontApply()
            Exit Sub
        End If
        Dim SizeMatch As Match = Regex.Match(Css, "font-size\s*:\s*([\d.]+)\s*(pt|px)", RegexOptions.IgnoreCase)
        Dim FamilyMatch As Match = Regex.Match(Css, "font-family\s*:\s*['""]?([^,;'""]+)", RegexOptions.IgnoreCase)
        Dim PointSize As Double = BaseFont.Size
        If SizeMatch.Success Then PointSize = Val(SizeMatch.Groups(1).Value) * If(SizeMatch.Groups(2).Value.ToLower = "px", 0.75, 1)
        Dim Style As FontStyle = FontStyle.Regular
        If Regex.IsMatch(Css, "font-weight\s*:\s*bold", RegexOptions.IgnoreCase) Then Style = Style Or FontStyle.Bold
        If Regex.IsMatch(Css, "font-style\s*:\s*italic", RegexOptions.IgnoreCase) Then Style = Style Or FontStyle.Italic
        PageFont = New Font(If(FamilyMatch.Success, FamilyMatch.Groups(1).Value.Trim, BaseFont.Name), CSng(Math.Max(1, PointSize)), Style)
        FontApply()
    End Sub

    Private Sub FontApply()
        Dim NewFont As New Font(PageFont.FontFamily, CSng(Math.Max(1, PageFont.Size * ZoomPercent / 100)), PageFont.Style)
        If NewFont.Equals(Font) Then Exit Sub
        Dim KeepSize As Size = Size
        Font = NewFont
        Size = KeepSize  ' Mono's TextBox takes one line's height when its font changes again
    End Sub

    ''' <summary>The scroll position in pixels: the first line shown times the line height.</summary>
    Friend Property ScrollY As Integer
        Get
            ' The first line's place tells how far the text is scrolled: WinForms gives it above the top, Mono below.
            If TextLength = 0 Then Return 0
            Return CInt(Math.Round(Math.Abs(GetPositionFromCharIndex(0).Y) / LineHeight()) * LineHeight())
        End Get
        Set(ByVal value As Integer)
            Dim LineNo As Integer = Math.Max(0, Math.Min(CInt(Math.Floor(value / LineHeight())), Lines.Length - 1))
            ShowAtTop(If(TextLength = 0, 0, GetFirstCharIndexFromLine(LineNo)))
        End Set
    End Property

    ''' <summary>The height of a line as shown.</summary>
    Private Function LineHeight() As Double
        If Lines.Length < 2 Then Return Font.Height
        Return Math.Max(1, GetPositionFromCharIndex(GetFirstCharIndexFromLine(1)).Y - GetPositionFromCharIndex(0).Y)
    End Function

    ''' <summary>Scrolls the text so the line holding character Index comes to the top.</summary>
    Friend Sub ShowAtTop(ByVal Index As Integer)
        ' Scrolling to the end first makes the second scroll stop with the line at the top.
        [Select](TextLength, 0)
        ScrollToCaret()
        [Select](Index, 0)
        ScrollToCaret()
    End Sub

    ''' <summary>The size the shown text takes.</summary>
    Friend ReadOnly Property ContentSize As Size
        Get
            Return TextRenderer.MeasureText(Text & " ", Font, Size.Empty, TextFormatFlags.ExpandTabs Or TextFormatFlags.NoPrefix)
        End Get
    End Property

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.Control AndAlso e.KeyCode = Keys.F AndAlso WebBrowserShortcutsEnabled Then
            e.Handled = True
            FindOnPage()
        End If
    End Sub

    ''' <summary>Asks for a word and selects its next match after the selection, from the top when none is left.</summary>
    Private Sub FindOnPage()
        Using Dlg As New Form With {.Text = "Find", .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False,
                .MaximizeBox = False, .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterParent,
                .ClientSize = New Size(300, 34)}
            Dim txtFind As New TextBox With {.Text = FindText, .Bounds = New Rectangle(6, 6, 200, 22)}
            Dim cmdFind As New Button With {.Text = "Find next", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(212, 5, 82, 24)}
            Dlg.Controls.AddRange(New Control() {txtFind, cmdFind})
            Dlg.AcceptButton = cmdFind
            If Dlg.ShowDialog(Me) <> DialogResult.OK OrElse txtFind.Text.Length = 0 Then Exit Sub
            FindText = txtFind.Text
        End Using
        Dim At As Integer = Text.IndexOf(FindText, SelectionStart + SelectionLength, StringComparison.CurrentCultureIgnoreCase)
        If At < 0 Then At = Text.IndexOf(FindText, StringComparison.CurrentCultureIgnoreCase)
        If At < 0 Then Exit Sub
        [Select](At, FindText.Length)
        ScrollToCaret()
    End Sub

    ''' <summary>The shown text, page after page, in the control's font.</summary>
    Private Function PrintDocumentMake() As PrintDocument
        Dim Doc As New PrintDocument With {.DocumentName = mUrl.ToString}
        If mPageSettings IsNot Nothing Then Doc.DefaultPageSettings = mPageSettings
        Dim PrintLines() As String = Lines
        Dim LineNo As Integer
        AddHandler Doc.BeginPrint, Sub() LineNo = 0
        AddHandler Doc.PrintPage,
            Sub(sender As Object, e As PrintPageEventArgs)
                Dim Fmt As New StringFormat
                Fmt.SetTabStops(0, New Single() {e.Graphics.MeasureString("00000000", Font).Width})
                Dim Y As Single = e.MarginBounds.Top
                Do While LineNo < PrintLines.Length AndAlso Y + Font.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                    e.Graphics.DrawString(PrintLines(LineNo), Font, Brushes.Black, e.MarginBounds.Left, Y, Fmt)
                    Y += Font.GetHeight(e.Graphics)
                    LineNo += 1
                Loop
                e.HasMorePages = LineNo < PrintLines.Length
            End Sub
        Return Doc
    End Function

    ''' <summary>Prints the page on the default printer.</summary>
    Public Sub Print()
        PrintDocumentMake().Print()
    End Sub

    Public Sub ShowPrintPreviewDialog()
        Using Dlg As New PrintPreviewDialog With {.Document = PrintDocumentMake()}
            Dlg.ShowDialog(Me)
        End Using
    End Sub

    Public Sub ShowPageSetupDialog()
        Using Dlg As New PageSetupDialog With {.PageSettings = If(mPageSettings, New PageSettings)}
            If Dlg.ShowDialog(Me) = DialogResult.OK Then mPageSettings = Dlg.PageSettings
        End Using
    End Sub

    ''' <summary>Saves the page's HTML.</summary>
    Public Sub ShowSaveAsDialog()
        Using Dlg As New SaveFileDialog With {.Filter = "Web page (*.html)|*.html|All files (*.*)|*.*"}
            If Dlg.ShowDialog(Me) = DialogResult.OK Then File.WriteAllText(Dlg.FileName, mDocument.Html)
        End Using
    End Sub

    Public Sub ShowPropertiesDialog()
        MessageBox.Show(Me, "Address: " & mUrl.ToString & vbCrLf & "Size: " & mDocument.Html.Length & " characters",
            "Properties", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
