Imports System.Net
Imports System.Text

Namespace sqrot
''' <summary>
''' The FAQ database (faq.mdb: FaqDb questions in FaqCategory categories in FaqSection sections).
''' The program ships faq.mdb beside its exe; DatabaseOpen copies it from there to the given place
''' the first time. ItemShow writes the questions and answers as one HTML page and shows it in the program's
''' web viewer.
''' </summary>
Friend Class clsFaqDatabase

    Private Dbs As dao.Database
    Private Pathname As String = ""

    Public Sub DatabaseOpen(ByVal PassedPathname As String)
        Try
            Pathname = PassedPathname
            If Not ExistFile(Pathname) Then FileCopyX(FolderAndFilename(FolderFromPathname(GetType(clsFaqDatabase).Assembly.Location, 0), FAQ_DATABASE_FILENAME), Pathname, False, 0)
            If ExistFile(Pathname) Then Dbs = New dao.DBEngine().OpenDatabase(Pathname, False, False)
        Catch ex As Exception
            Dbs = Nothing
            ExceptionMessage(ex, "FAQ database = " & Pathname)
        End Try
    End Sub

    Public Sub DatabaseClose()
        Try
            If Dbs IsNot Nothing Then Dbs.Close()
            Dbs = Nothing
        Catch ex As Exception
            ExceptionMessage(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the item RecordId, or every item when RecordId is -1, by section and category. Mode
    ''' bit 1 leaves the window modeless; bit 2 (administrator) adds each item's id and dates.
    ''' </summary>
    Public Sub ItemShow(ByVal RecordId As Integer, ByVal Mode As Short)
        Try
            If Dbs Is Nothing Then
                MyMsgBoxExclamation("The FAQ database is not available." & vbCrLf & vbCrLf & Pathname)
                Exit Sub
            End If
            Dim Html As New StringBuilder("<html><head><meta charset=""utf-8""><title>SQROT - Frequently Asked Questions</title></head><body><h1>Frequently Asked Questions</h1>")
            Dim LastSection As String = Nothing, LastCategory As String = Nothing
            Dim Rs As dao.Recordset = Dbs.OpenRecordset("SELECT F.RecordId, F.Question, F.Answer, F.ModDateTime, F.CreateDateTime, S.SectionName, C.CategoryName " &
                "FROM (FaqDb AS F LEFT JOIN FaqSection AS S ON F.SectionId = S.SectionId) LEFT JOIN FaqCategory AS C ON F.CategoryId = C.CategoryId " &
                "ORDER BY S.SortOrder, C.SortOrder, F.RecordId", dao.RecordsetTypeEnum.dbOpenDynaset)
            Do While Not Rs.EOF
                If RecordId = -1 OrElse RsGet_Int32OrNegOne(Rs, FAQ_DATABASE_RECORD_ID) = RecordId Then
                    If RsGet_TextOrEmpty(Rs, "SectionName") <> LastSection Then
                        LastSection = RsGet_TextOrEmpty(Rs, "SectionName")
                        Html.Append("<h2>" & WebUtility.HtmlEncode(LastSection) & "</h2>")
                        LastCategory = Nothing
                    End If
                    If RsGet_TextOrEmpty(Rs, "CategoryName") <> LastCategory Then
                        LastCategory = RsGet_TextOrEmpty(Rs, "CategoryName")
                        Html.Append("<h3>" & WebUtility.HtmlEncode(LastCategory) & "</h3>")
                    End If
                    Html.Append("<p><b>" & WebUtility.HtmlEncode(RsGet_TextOrEmpty(Rs, FAQ_DATABASE_QUESTION)) & "</b><br>" &
                                WebUtility.HtmlEncode(RsGet_TextOrEmpty(Rs, FAQ_DATABASE_ANSWER)))
                    If (Mode And 2) <> 0 Then
                        Html.Append("<br><small>[" & FAQ_DATABASE_RECORD_ID & " " & RsGet_Int32OrNegOne(Rs, FAQ_DATABASE_RECORD_ID) &
                                    ", created " & RsGet_Date(Rs, FAQ_DATABASE_CREATE_DATE_TIME) & ", modified " & RsGet_Date(Rs, FAQ_DATABASE_MOD_DATE_TIME) & "]</small>")
                    End If
                    Html.Append("</p>")
                End If
                Rs.MoveNext()
            Loop
            Rs.Close()
            Dim PagePathname As String = FolderAndFilename(GetTempFolder(), "sqrot_faq.html")
            Dim ErrorFlag As Boolean
            FileContentsWriteString(PagePathname, Html.Append("</body></html>").ToString, ErrorFlag)
            If Not ErrorFlag Then MyWebBrowser(MMB2.NONE, PagePathname, "SQROT - FAQ", "FaqSize", "FaqLocation", "", "", Mode And 1)
        Catch ex As Exception
            ExceptionMessage(ex, "FAQ database = " & Pathname)
        End Try
    End Sub

End Class
End Namespace
