' Stands in for the web ranking server (primeranking.php at ranking.example), which cannot be
' reached here. It serves http://+:80/primeranking.php (or the prefix given as its argument):
' r=T issues a token for a nickname, r=S checks the token and its hash, stores the entry and
' answers its rank, and no r answers the ranking page. Replies are Shift_JIS.
Module RankingServer

    Private Class Entry
        Public User, Maker, Model, Cpu, Version, Comment As String
        Public Time As Double
        Public Threads As Integer
    End Class

    Private ReadOnly Tokens As New Dictionary(Of String, String)
    Private ReadOnly Entries As New List(Of Entry)

    Sub Main(args As String())
        Dim listener As New HttpListener
        listener.Prefixes.Add(If(args.Length > 0, args(0), "http://+:80/"))
        listener.Start()
        Do
            Dim context = listener.GetContext()
            Dim q = context.Request.QueryString
            Dim strReply = ""
            If context.Request.Url.AbsolutePath <> "/primeranking.php" Then
                context.Response.StatusCode = 404
            ElseIf q("r") = "T" Then
                strReply = Guid.NewGuid().ToString("N")
                Tokens(q("u")) = strReply
            ElseIf q("r") = "S" Then
                strReply = Store(q)
            ElseIf q("r") Is Nothing Then
                strReply = Page()
            End If
            Dim byteReply = Encoding.GetEncoding("Shift_JIS").GetBytes(strReply)
            context.Response.ContentType = "text/html; charset=Shift_JIS"
            context.Response.ContentLength64 = byteReply.Length
            context.Response.OutputStream.Write(byteReply, 0, byteReply.Length)
            context.Response.Close()
        Loop
    End Sub

    ' Answers the rank of the new entry, or "" when the token or its hash does not fit.
    Private Function Store(q As NameValueCollection) As String
        Dim strToken = q("t")
        If q("u") Is Nothing OrElse Not Tokens.ContainsKey(q("u")) OrElse Tokens(q("u")) <> strToken Then Return ""
        Tokens.Remove(q("u"))
        Dim strRotated = strToken.Substring(strToken.Length - 2) & strToken.Substring(0, strToken.Length - 2)
        Dim hashByte = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(strRotated))
        If q("a") <> BitConverter.ToString(hashByte).Replace("-", "").ToLower() Then Return ""
        Dim dblTime As Double, intThreads As Integer
        If Not Double.TryParse(q("s"), dblTime) OrElse Not Integer.TryParse(q("th"), intThreads) Then Return ""
        Dim intRank = Entries.Where(Function(e) e.Time <= dblTime).Count() + 1
        Entries.Add(New Entry With {.User = q("u"), .Time = dblTime, .Threads = intThreads, .Maker = q("m"),
                    .Model = q("p"), .Cpu = q("cp"), .Version = q("v"), .Comment = q("c")})
        Return intRank.ToString()
    End Function

    Private Function Page() As String
        Dim html As New StringBuilder("<html><head><meta charset=""Shift_JIS""><title>素数ベンチ WEBランキング</title></head><body><table border=""1"">")
        html.Append("<tr><th>順位</th><th>ニックネーム</th><th>秒</th><th>スレッド数</th><th>製造メーカー</th><th>製品名</th><th>CPU</th><th>バージョン</th><th>コメント</th></tr>")
        Dim intRank = 0
        For Each e In Entries.OrderBy(Function(x) x.Time)
            intRank += 1
            html.Append("<tr>")
            For Each strCell In {intRank.ToString(), e.User, e.Time.ToString(), e.Threads.ToString(), e.Maker, e.Model, e.Cpu, e.Version, e.Comment}
                html.Append("<td>" & WebUtility.HtmlEncode(strCell) & "</td>")
            Next
            html.Append("</tr>")
        Next
        Return html.Append("</table></body></html>").ToString()
    End Function

End Module
