' Stand-in for the three sites that Form1 visits, answered in-process: Google's and Yahoo! Japan's
' search count the made-up pages of pages.txt that match the query, and is.gd shortens addresses.
' Any other address is an empty page.
Imports System.IO
Imports System.Web

Friend Module Sites

    ' One page a line: its address, a space and its text. A line that begins with a number and a space
    ' stands for that many pages like it.
    Private ReadOnly pages As String() = File.ReadAllLines(Path.Combine(Path.GetDirectoryName(GetType(Sites).Assembly.Location), "pages.txt"))
    ' Long addresses by their short code.
    Private ReadOnly shortened As New Dictionary(Of String, String)
    Private Const Empty As String = "<html><body></body></html>"

    ' The page at url, or "Location: " and the address that url redirects to.
    Function Answer(url As String, body As String) As String
        Dim address As New Uri(url)
        Dim query = HttpUtility.ParseQueryString(address.Query)
        Dim hits As Long
        Select Case address.Host & address.AbsolutePath
            Case "www.google.co.jp/search"
                hits = Count(query("q"))
                If hits = 0 Then Return Empty
                Return "<html><body><div id=""resultStats"">約 " & hits.ToString("#,##0") & " 件 （0.12 秒）</div></body></html>"
            Case "search.yahoo.co.jp/search"
                hits = Count(query("p"))
                Return "<html><body><div id=""Sf2"">" & If(hits = 0, "一致する情報は見つかりませんでした。", "約" & hits.ToString("#,##0") & "件") & "</div></body></html>"
            Case "is.gd/"
                Return "<html><body><form method=""post"" action=""create.php""><input type=""text"" id=""url"" name=""url""><input type=""submit"" value=""Shorten""></form></body></html>"
            Case "is.gd/create.php"
                Dim code As String = (shortened.Count + 1).ToString()
                shortened(code) = HttpUtility.ParseQueryString(body)("url")
                Return "<html><body><input id=""short_url"" value=""http://is.gd/" & code & """></body></html>"
        End Select
        If address.Host = "is.gd" AndAlso shortened.ContainsKey(address.AbsolutePath.Substring(1)) Then
            Return "Location: " & shortened(address.AbsolutePath.Substring(1))
        End If
        Return Empty
    End Function

    ' A term site:PREFIX keeps the pages whose address without its scheme starts with PREFIX; every
    ' other term must occur in the page's text, ignoring case.
    Private Function Count(query As String) As Long
        Dim terms As String() = query.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Return pages.Sum(Function(page)
                               Dim parts As String() = page.Split(New Char() {" "c}, 2)
                               Dim copies As Long
                               If Long.TryParse(parts(0), copies) Then parts = parts(1).Split(New Char() {" "c}, 2) Else copies = 1
                               Dim place As String = parts(0).Substring(parts(0).IndexOf("://") + 3)
                               Return If(terms.All(Function(term) If(term.StartsWith("site:"),
                                   place.StartsWith(term.Substring(5), StringComparison.Ordinal),
                                   parts(1).IndexOf(term, StringComparison.OrdinalIgnoreCase) >= 0)), copies, 0)
                           End Function)
    End Function
End Module
