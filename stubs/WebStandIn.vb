' Stand-in for the web servers that the program reads and that this machine can't reach:
' the search (search.yahoo.co.jp/search) over the made-up pages of pages.txt, its trend
' ranking (searchranking.yahoo.co.jp/burst_ranking/), and the vendor's server
' (www.vendor.example: an empty ad list, a password server that always refuses, the rank
' table upload). The program reaches it as its HTTP proxy (http_proxy); see stubs/start.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web

Public Module WebStandIn
    Private ReadOnly Spaces() As Char = {" "c, "　"c}

    'ページ: アドレス、タイトル、単語
    Private Class Page
        Public Address As String
        Public Title As String
        Public Words() As String
    End Class

    Private pages As New List(Of Page)

    Sub Main(ByVal args() As String)
        Start(If(args.Length > 0, args(0), "8089"))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Answers on http://*:port/ in the background until the process ends.</summary>
    Public Sub Start(ByVal port As String)
        For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pages.txt"))
            Dim cols() As String = line.Split(ControlChars.Tab)
            If cols.Length = 3 AndAlso Not line.StartsWith("#") Then
                pages.Add(New Page With {.Address = cols(0), .Title = cols(1), .Words = cols(2).Split(Spaces, StringSplitOptions.RemoveEmptyEntries)})
            End If
        Next
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Dim t As New Thread(Sub()
                                While True
                                    Answer(listener.GetContext())
                                End While
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim url As Uri = ctx.Request.Url
        Dim query = HttpUtility.ParseQueryString(url.Query, Encoding.UTF8)
        Dim body As String = ""
        Dim status As Integer = 200
        Select Case url.Host & url.AbsolutePath
            Case "search.yahoo.co.jp/search"
                body = Search(If(query("p"), ""), If(query("n") Is Nothing, 10, CInt(query("n"))))
            Case "searchranking.yahoo.co.jp/burst_ranking/"
                body = Ranking()
            Case "www.vendor.example/ad/"
                'お知らせなし
            Case "www.vendor.example/muryou/keyword/mail.php"
                status = 500
            Case "www.vendor.example/rphp/index.php"
                ctx.Request.InputStream.CopyTo(Stream.Null)
            Case Else
                If url.Host = "www.vendor.example" AndAlso url.AbsolutePath.StartsWith("/muryou/keyword/") AndAlso url.AbsolutePath.EndsWith(".html") Then
                    body = "ng"
                Else
                    status = 404
                End If
        End Select
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(body)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "text/html; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    Private Function Has(ByVal p As Page, ByVal word As String) As Boolean
        Return p.Title.IndexOf(word, StringComparison.OrdinalIgnoreCase) >= 0 OrElse
            p.Words.Any(Function(w) w.IndexOf(word, StringComparison.OrdinalIgnoreCase) >= 0)
    End Function

    ''' <summary>The words of the given pages, each with the pages that carry it, most carried first.</summary>
    Private Function WordsByPages(ByVal among As IEnumerable(Of Page)) As IEnumerable(Of IGrouping(Of String, String))
        Return among.SelectMany(Function(p) p.Words.Distinct()).GroupBy(Function(w) w).OrderByDescending(Function(g) g.Count())
    End Function

    ''' <summary>A result page: the count of matches, up to five related searches, and the best n matches.</summary>
    Private Function Search(ByVal q As String, ByVal n As Integer) As String
        Dim terms() As String = q.Split(Spaces, StringSplitOptions.RemoveEmptyEntries)
        'タイトルに多く含む順
        Dim hits = pages.Where(Function(p) terms.All(Function(t) Has(p, t))).
            OrderByDescending(Function(p) terms.Count(Function(t) p.Title.IndexOf(t, StringComparison.OrdinalIgnoreCase) >= 0)).ToList()
        Dim related = WordsByPages(hits).
            Where(Function(g) Not terms.Any(Function(t) String.Equals(t, g.Key, StringComparison.OrdinalIgnoreCase))).
            Take(5).Select(Function(g) q & " " & g.Key).ToList()
        Dim sb As New StringBuilder("<html><body><p>約" & hits.Count.ToString("#,0") & "件</p>")
        If related.Count > 0 Then
            sb.Append("<dl><dt>関連検索：</dt><dd>")
            sb.Append(String.Join(" ", related.Select(Function(r) "<a href=""/search?p=" & HttpUtility.UrlEncode(r) & """>" & HttpUtility.HtmlEncode(r) & "</a>")))
            sb.Append("で検索</dd></dl>")
        End If
        sb.Append("<div id=""web""><h2>ウェブ</h2><ol>")
        For Each p As Page In hits.Take(n)
            sb.Append("<li><a href=""" & p.Address & """>" & HttpUtility.HtmlEncode(p.Title) & "</a><div>" & HttpUtility.HtmlEncode(String.Join(" ", p.Words)) & "</div><em>" & p.Address.Replace("http://", "") & "</em></li>")
        Next
        sb.Append("</ol></div></body></html>")
        Return sb.ToString()
    End Function

    ''' <summary>The trend ranking: the words of the pages, by how many pages carry them.</summary>
    Private Function Ranking() As String
        Dim sb As New StringBuilder("<html><body><ol>")
        Dim rank As Integer = 0
        For Each g In WordsByPages(pages)
            rank += 1
            sb.Append("<li><span class=""ranking" & rank & """>" & rank & "</span><span class=""score"">" & g.Count() & "</span><a href=""/search?p=" & HttpUtility.UrlEncode(g.Key) & """>" & HttpUtility.HtmlEncode(g.Key) & "</a><p class=""description"">" & g.Count() & "件のページ</p></li>")
        Next
        sb.Append("</ol></body></html>")
        Return sb.ToString()
    End Function
End Module
