' Stands in for the web servers the SQROT program calls (downloads, uploads, Remote Access, Web SQL,
' QR images), on this machine only. The program reaches it when its registry value WebStandIn holds
' http://127.0.0.1:<port> (see WebMiscRout.WebHostMap); each address is routed by the file name of
' its path, whatever host the program named.
'   mono WebServer.exe [port (8765)] [download folder (www beside the exe)] [data folder (webdata beside the exe)] [Web SQL PIN (1234)]
' The download folder is served as /csds2/<file>. The help database sqrot_help.mdb belongs there
' too; it comes from the help-database job. Uploads, the Remote Access store and the Web SQL tables
' live in the data folder (uploads\, web.sqlite). The licence user list userinfo.mdb is always refused.
' The program offered for upgrade is sqrot.exe in the download folder; the page sqrot_version.php there gives its version.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Mono.Data.Sqlite

Module WebServer

    Private WwwFolder, UploadFolder, Pin As String
    Private Db As SqliteConnection

    Sub Main(ByVal Args As String())
        Dim Here As String = AppDomain.CurrentDomain.BaseDirectory
        Dim Port As String = If(Args.Length > 0, Args(0), "8765")
        WwwFolder = If(Args.Length > 1, Args(1), Path.Combine(Here, "www"))
        Dim DataFolder As String = If(Args.Length > 2, Args(2), Path.Combine(Here, "webdata"))
        Pin = If(Args.Length > 3, Args(3), "1234")
        UploadFolder = Path.Combine(DataFolder, "uploads")
        Directory.CreateDirectory(UploadFolder)

        Db = New SqliteConnection("Data Source=" & Path.Combine(DataFolder, "web.sqlite"))
        Db.Open()
        Sql("CREATE TABLE IF NOT EXISTS Rotation (Id INTEGER PRIMARY KEY AUTOINCREMENT, UserId INTEGER, Descr TEXT, Pw TEXT DEFAULT '', Tip INTEGER DEFAULT 0, OpenTip TEXT DEFAULT '', LocalTime TEXT DEFAULT '');" &
            "CREATE TABLE IF NOT EXISTS Dancer (R INTEGER, DancerId INTEGER, GlobalId INTEGER, Status INTEGER, LongName TEXT, First TEXT, Last TEXT, Role INTEGER, OkSingle INTEGER, Category INTEGER, AttributeMask INTEGER, PartnerId INTEGER, Paid INTEGER, PRIMARY KEY (R, DancerId));" &
            "CREATE TABLE IF NOT EXISTS TipDancer (R INTEGER, T INTEGER, DancerId INTEGER, SetNumber INTEGER, PartnerId INTEGER, Role INTEGER, PRIMARY KEY (R, T, DancerId));" &
            "CREATE TABLE IF NOT EXISTS Change (Id INTEGER PRIMARY KEY AUTOINCREMENT, R INTEGER, DancerId INTEGER, Code INTEGER, Extra TEXT)").ExecuteNonQuery()

        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Listener.Start()
        Console.WriteLine("SQROT web stand-in on http://127.0.0.1:" & Port & "/  downloads: " & WwwFolder & "  data: " & DataFolder)
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Console.WriteLine(Context.Request.HttpMethod & " " & Context.Request.RawUrl)
            Try
                Serve(Context)
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
                Reply(Context, 500, ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Serve(ByVal Context As HttpListenerContext)
        Dim Q As Specialized.NameValueCollection = Context.Request.QueryString
        Dim Name As String = Path.GetFileName(Context.Request.Url.AbsolutePath)
        Select Case Name.ToLowerInvariant
            Case "userinfo.mdb"
                Reply(Context, 403, "Forbidden")
            Case "" ' the site root stands for the internet check's page
                Reply(Context, 200, "SQROT web stand-in")
            Case "helpdbupload.php", "rotationupload.php"
                Reply(Context, 200, SaveUpload(Context.Request))
            Case "after_database_upload.php", "after_errorlog_upload.php", "after_global_request.php"
                Dim Kept As String = Path.Combine(UploadFolder, Path.GetFileName(Q("Filename") & ""))
                Reply(Context, 200, If(File.Exists(Kept), "SUCCESS - " & Path.GetFileName(Kept) & " received, " & New FileInfo(Kept).Length & " bytes", "FAIL - no upload named " & Q("Filename")))
            Case "sqrot_new.php"
                Reply(Context, 200, CStr(Sql("INSERT INTO Rotation (UserId, Descr) VALUES (@p0, @p1); SELECT last_insert_rowid()", Val(Q("user")), Q("desc") & "").ExecuteScalar()))
            Case "sqrot_edit.php"
                Dim N As Integer = Sql("UPDATE Rotation SET Pw = @p2, Tip = @p3, Descr = @p4, OpenTip = COALESCE(@p5, OpenTip), LocalTime = COALESCE(@p6, LocalTime) WHERE Id = @p0 AND UserId = @p1",
                    Val(Q("r")), Val(Q("user")), Q("pw") & "", Val(Q("t")), Q("desc") & "", Q("opentiptext"), Q("localtime")).ExecuteNonQuery()
                Reply(Context, 200, If(N = 1, Q("r"), "FAIL - no rotation " & Q("r") & " for user " & Q("user")))
            Case "sqrot_delete.php"
                Dim R As Integer = Val(Q("r"))
                If Sql("DELETE FROM Rotation WHERE Id = @p0 AND UserId = @p1", R, Val(Q("user"))).ExecuteNonQuery() = 1 Then
                    Sql("DELETE FROM Dancer WHERE R = @p0; DELETE FROM TipDancer WHERE R = @p0; DELETE FROM Change WHERE R = @p0", R).ExecuteNonQuery()
                    Reply(Context, 200, CStr(R))
                Else
                    Reply(Context, 200, "FAIL - no rotation " & R & " for user " & Q("user"))
                End If
            Case "sqrot_dancers.php"
                ' v: DancerId=GlobalId:Status,LongName,First,Last| with entity-escaped names; block 1 starts the list afresh
                Dim R As Integer = Val(Q("r"))
                If Val(Q("p")) = 1 Then Sql("DELETE FROM Dancer WHERE R = @p0", R).ExecuteNonQuery()
                Dim Count As Integer = 0
                For Each Entry As String In (Q("v") & "").Split("|"c)
                    If Entry.IndexOf("="c) < 0 OrElse Entry.IndexOf(":"c) < 0 Then Continue For
                    Dim F As String() = WebUtility.HtmlDecode(Entry.Substring(Entry.IndexOf(":"c) + 1)).Split(","c)
                    Sql("INSERT INTO Dancer (R, DancerId, GlobalId, Status, LongName, First, Last) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6) " &
                        "ON CONFLICT (R, DancerId) DO UPDATE SET GlobalId = excluded.GlobalId, Status = excluded.Status, LongName = excluded.LongName, First = excluded.First, Last = excluded.Last",
                        R, Val(Entry), Val(Entry.Substring(Entry.IndexOf("="c) + 1)), Val(F(0)), String.Join(",", F, 1, Math.Max(F.Length - 3, 0)), F(Math.Max(F.Length - 2, 0)), F(F.Length - 1)).ExecuteNonQuery()
                    Count += 1
                Next
                Reply(Context, 200, CStr(Count))
            Case "sqrot_upload_status.php"
                ' v: C:DancerId,Status,Role,OkSingle,Category,AttributeMask,DesiredPartnerId,Paid,First,Last,LongName| (commas in names sent as ZCZ)
                Dim Count As Integer = 0
                For Each Entry As String In (Q("v") & "").Split("|"c)
                    Dim F As String() = Entry.Replace("C:", "").Split(","c)
                    If F.Length < 11 Then Continue For
                    Sql("INSERT INTO Dancer (R, DancerId, Status, Role, OkSingle, Category, AttributeMask, PartnerId, Paid, First, Last, LongName) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11) " &
                        "ON CONFLICT (R, DancerId) DO UPDATE SET Status = excluded.Status, Role = excluded.Role, OkSingle = excluded.OkSingle, Category = excluded.Category, AttributeMask = excluded.AttributeMask, PartnerId = excluded.PartnerId, Paid = excluded.Paid, First = excluded.First, Last = excluded.Last, LongName = excluded.LongName",
                        Val(Q("r")), Val(F(0)), Val(F(1)), Val(F(2)), Val(F(3)), Val(F(4)), Val(F(5)), Val(F(6)), Val(F(7)), F(8).Replace("ZCZ", ","), F(9).Replace("ZCZ", ","), F(10).Replace("ZCZ", ",")).ExecuteNonQuery()
                    Count += 1
                Next
                Reply(Context, 200, CStr(Count))
            Case "sqrot_tip.php"
                ' v: DancerId,SetNumber,PartnerId,Role; for each dancer
                Dim R As Integer = Val(Q("r")), T As Integer = Val(Q("t")), Count As Integer = 0
                Sql("DELETE FROM TipDancer WHERE R = @p0 AND T = @p1", R, T).ExecuteNonQuery()
                For Each Entry As String In (Q("v") & "").Split(";"c)
                    Dim F As String() = Entry.Split(","c)
                    If F.Length < 4 Then Continue For
                    Sql("INSERT OR REPLACE INTO TipDancer VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", R, T, Val(F(0)), Val(F(1)), Val(F(2)), Val(F(3))).ExecuteNonQuery()
                    Count += 1
                Next
                Reply(Context, 200, CStr(Count))
            Case "sqrot_get_status_changes.php"
                ' Count;DancerId,Code[,Extra];... ; each change is handed out once
                Dim R As Integer = Val(Q("r")), LastId As Long = 0
                Dim Changes As New List(Of String)
                Using Reader As SqliteDataReader = Sql("SELECT Id, DancerId, Code, Extra FROM Change WHERE R = @p0 ORDER BY Id", R).ExecuteReader()
                    Do While Reader.Read()
                        LastId = Reader.GetInt64(0)
                        Changes.Add(Reader(1) & "," & Reader(2) & If(Reader.IsDBNull(3) OrElse Reader(3) = "", "", "," & Reader(3)))
                    Loop
                End Using
                Sql("DELETE FROM Change WHERE R = @p0 AND Id <= @p1", R, LastId).ExecuteNonQuery()
                Reply(Context, 200, Changes.Count & ";" & String.Join(";", Changes))
            Case "dancer.php"
                DancerPage(Context, Q)
            Case "web_exec_sql.php"
                Reply(Context, 200, WebExecSql(Context.Request))
            Case "qrcode.php"
                ReplyQr(Context, Q("text"), 250)
            Case "chart" ' chart?chs=250x250&cht=qr&chl=<text>
                ReplyQr(Context, Q("chl"), CInt(Val(If(Q("chs"), "250").Split("x"c)(0))))
            Case Else
                Dim Download As String = Path.Combine(WwwFolder, Name)
                If Context.Request.Url.AbsolutePath.StartsWith("/csds2/") AndAlso File.Exists(Download) Then
                    Reply(Context, 200, File.ReadAllBytes(Download), "application/octet-stream")
                Else
                    Reply(Context, 404, "Not Found")
                End If
        End Select
    End Sub

    ''' <summary>A command on the store; parameters are @p0, @p1, ... in the order given.</summary>
    Private Function Sql(ByVal Text As String, ByVal ParamArray Values() As Object) As SqliteCommand
        Dim Cmd As New SqliteCommand(Text, Db)
        For I As Integer = 0 To Values.Length - 1
            Cmd.Parameters.AddWithValue("@p" & I, If(Values(I), DBNull.Value))
        Next
        Return Cmd
    End Function

    Private Sub Reply(ByVal Context As HttpListenerContext, ByVal Status As Integer, ByVal Text As String, Optional ByVal ContentType As String = "text/plain; charset=utf-8")
        Reply(Context, Status, Encoding.UTF8.GetBytes(Text), ContentType)
    End Sub

    Private Sub Reply(ByVal Context As HttpListenerContext, ByVal Status As Integer, ByVal Body As Byte(), ByVal ContentType As String)
        With Context.Response
            .StatusCode = Status
            .ContentType = ContentType
            .ContentLength64 = Body.Length
            .OutputStream.Write(Body, 0, Body.Length)
            .Close()
        End With
    End Sub

    ''' <summary>Keeps the file of a multipart/form-data POST under its own name in the uploads folder.</summary>
    Private Function SaveUpload(ByVal Request As HttpListenerRequest) As String
        Dim Latin1 As Encoding = Encoding.GetEncoding(28591) ' one char per byte, so the body survives the round trip
        Dim Body As String
        Using Reader As New StreamReader(Request.InputStream, Latin1)
            Body = Reader.ReadToEnd()
        End Using
        Dim Boundary As String = "--" & Request.ContentType.Substring(Request.ContentType.IndexOf("boundary=") + 9).Trim(""""c)
        For Each Part As String In Body.Split({Boundary}, StringSplitOptions.None)
            Dim HeaderEnd As Integer = Part.IndexOf(vbCrLf & vbCrLf)
            Dim NameAt As Integer = Part.IndexOf("filename=""")
            If HeaderEnd < 0 OrElse NameAt < 0 OrElse NameAt > HeaderEnd Then Continue For
            Dim Filename As String = Path.GetFileName(Part.Substring(NameAt + 10, Part.IndexOf(""""c, NameAt + 10) - NameAt - 10).Replace("\", "/"))
            Dim Data As String = Part.Substring(HeaderEnd + 4, Part.Length - HeaderEnd - 6) ' the part ends with CRLF before the next boundary
            File.WriteAllBytes(Path.Combine(UploadFolder, Filename), Latin1.GetBytes(Data))
            Return "SUCCESS - " & Filename & " " & Data.Length & " bytes"
        Next
        Return "FAIL - no file in the upload"
    End Function

    ''' <summary>POST fields sql (the SQL text as hex of its UTF-8 bytes) and PIN; runs the SQL on the store.</summary>
    Private Function WebExecSql(ByVal Request As HttpListenerRequest) As String
        Dim Fields As Specialized.NameValueCollection
        Using Reader As New StreamReader(Request.InputStream)
            Fields = Web.HttpUtility.ParseQueryString(Reader.ReadToEnd())
        End Using
        If Fields("PIN") <> Pin Then Return "FAIL - PIN"
        Dim Hex As String = Fields("sql") & ""
        Dim Bytes(Hex.Length \ 2 - 1) As Byte
        For I As Integer = 0 To Bytes.Length - 1
            Bytes(I) = Convert.ToByte(Hex.Substring(I * 2, 2), 16)
        Next
        Try
            Using Reader As SqliteDataReader = Sql(Encoding.UTF8.GetString(Bytes)).ExecuteReader()
                If Reader.FieldCount = 0 Then Return "SUCCESS"
                Dim Result As New StringBuilder
                For I As Integer = 0 To Reader.FieldCount - 1
                    Result.Append(If(I > 0, vbTab, "") & Reader.GetName(I))
                Next
                Do While Reader.Read()
                    Result.AppendLine()
                    For I As Integer = 0 To Reader.FieldCount - 1
                        Result.Append(If(I > 0, vbTab, "") & Reader(I).ToString)
                    Next
                Loop
                Return Result.ToString
            End Using
        Catch ex As SqliteException
            Console.WriteLine(ex.Message)
            Return "FAIL - SQL"
        End Try
    End Function

    Private Sub ReplyQr(ByVal Context As HttpListenerContext, ByVal Text As String, ByVal Size As Integer)
        If String.IsNullOrEmpty(Text) Then
            Reply(Context, 400, "No text to encode")
            Exit Sub
        End If
        Dim Writer As New ZXing.BarcodeWriter With {.Format = ZXing.BarcodeFormat.QR_CODE,
            .Options = New ZXing.Common.EncodingOptions With {.Width = Size, .Height = Size, .Margin = 1}}
        Using Image As Drawing.Bitmap = Writer.Write(Text), Png As New MemoryStream
            Image.Save(Png, Drawing.Imaging.ImageFormat.Png)
            Reply(Context, 200, Png.ToArray, "image/png")
        End Using
    End Sub

    ''' <summary>
    ''' The dancers' page of a rotation (r, pw): their names, statuses and sets in the latest tip,
    ''' with links that ask the program for a change (d = DancerId, c = code, x = extra), handed to it
    ''' by sqrot_get_status_changes.php.
    ''' </summary>
    Private Sub DancerPage(ByVal Context As HttpListenerContext, ByVal Q As Specialized.NameValueCollection)
        Dim R As Integer = Val(Q("r"))
        Dim Page As New StringBuilder
        Using Reader As SqliteDataReader = Sql("SELECT Descr, Pw, Tip, OpenTip, LocalTime FROM Rotation WHERE Id = @p0", R).ExecuteReader()
            If Not Reader.Read() Then
                Reply(Context, 404, "No rotation " & R)
                Exit Sub
            ElseIf Reader("Pw") <> "" AndAlso Reader("Pw") <> Q("pw") Then
                Reply(Context, 403, "Wrong password")
                Exit Sub
            End If
            Page.Append("<!DOCTYPE html><html><head><meta charset=""utf-8""><title>" & WebUtility.HtmlEncode(Reader("Descr")) & "</title></head><body><h1>" & WebUtility.HtmlEncode(Reader("Descr")) &
                "</h1><p>Tip " & Reader("Tip") & " " & WebUtility.HtmlEncode(Reader("OpenTip") & " " & Reader("LocalTime")) & "</p>")
        End Using
        If Q("d") <> "" AndAlso Q("c") <> "" Then
            Sql("INSERT INTO Change (R, DancerId, Code, Extra) VALUES (@p0, @p1, @p2, @p3)", R, Val(Q("d")), Val(Q("c")), Q("x")).ExecuteNonQuery()
            Page.Append("<p>Change sent: dancer " & Val(Q("d")) & ", code " & Val(Q("c")) & "</p>")
        End If
        Dim Link As String = "dancer.php?r=" & R & "&amp;pw=" & WebUtility.UrlEncode(Q("pw") & "") & "&amp;d="
        Page.Append("<table><tr><th>Dancer</th><th>Status</th><th>Set</th><th></th></tr>")
        Using Reader As SqliteDataReader = Sql("SELECT d.DancerId, d.LongName, d.First, d.Last, d.Status, t.SetNumber FROM Dancer d LEFT JOIN TipDancer t ON t.R = d.R AND t.DancerId = d.DancerId " &
                "AND t.T = (SELECT MAX(T) FROM TipDancer WHERE R = d.R) WHERE d.R = @p0 ORDER BY d.Last, d.First", R).ExecuteReader()
            Do While Reader.Read()
                Dim Id As String = Link & Reader("DancerId") & "&amp;c="
                Page.Append("<tr><td>" & WebUtility.HtmlEncode(If(Reader("LongName") & "" <> "", Reader("LongName"), Reader("First") & " " & Reader("Last"))) & "</td><td>" & StatusText(Reader("Status")) &
                    "</td><td>" & Reader("SetNumber") & "</td><td><a href=""" & Id & "0"">Ready</a> <a href=""" & Id & "-5"">Sit out</a> <a href=""" & Id & "-2"">Absent</a></td></tr>")
            Loop
        End Using
        Reply(Context, 200, Page.Append("</table></body></html>").ToString, "text/html; charset=utf-8")
    End Sub

    Private Function StatusText(ByVal Status As Object) As String
        Select Case Val(Status & "")
            Case 0 : Return "Ready"
            Case -1, -6, -22 : Return "Sitting out"
            Case -2, -7 : Return "Absent"
            Case -4 : Return "Must dance"
            Case -5 : Return "Sitting out (asked)"
            Case Else : Return CStr(Status)
        End Select
    End Function

End Module
