' Runs one keyword search over fifteen rows of sites on Google or Yahoo inside a WebBrowser
' control, reads each row's hit count, gets a shortened link to each results page, and lists the
' rows sorted by count. Button1_Click builds the search URLs into wSite and starts the first
' navigation. WebBrowser1_DocumentCompleted then steps through the rows using stage and siteNo,
' with each step starting the next by navigating. When the last row is done, TextWrite fills
' ListBox1, whose rows ListBox1_Click opens and Button2_Click copies. Form1_Load must fill wSite's
' names and filters before any search.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Web

Imports System.Text
Imports System

Public Class Form1

#Region "▼クラス内共通定数＆変数"
    ''' <summary>
    ''' Besides the last navigated address, this holds the URL the next stage 1 or 2 completion must
    ''' match, so completions from other loads are ignored.
    ''' </summary>
    Private myURL As String        'アドレスバーのアドレス
    '-------------------------------------------------------
    Private stage As Integer = 0 '処理の段階 0-2
    ''' <summary>
    ''' Row of wSite being processed, 0 to 14; once it passes UBound the run is finished.
    ''' </summary>
    Private siteNo As Integer = 0    'ウエブページの番号
    ''' <summary>
    ''' Chooses the results-page parsing as well as the search URL, and is re-read from RadioButton1
    ''' on each search.
    ''' </summary>
    Private google As Boolean = True
    '       0 検索用主語, 1 検索用副題, 2 検索用アドレス
    '       3 検索結果数, 4 URL短縮数
    Private wSite(14, 4) As String
    '-------------------------------------------------------
    Private SortList As List(Of String)
#End Region

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        google = RadioButton1.Checked
        WebBrowser1.ScriptErrorsSuppressed = True
        ' The keyword is UTF-8 URL-encoded once and reused for every row.
        Dim myKeyword As String = HttpUtility.UrlEncode(TextBox1.Text, System.Text.Encoding.GetEncoding("utf-8"))
        If google Then
            myURL = "https://www.google.co.jp/search?ie=UTF-8&q=" & myKeyword
        Else
            myURL = "http://search.yahoo.co.jp/search?p=" & myKeyword & "&aq=-1&oq=&ei=UTF-8&fr=sfp_as&x=wrt"
        End If
        ' Row 0 has an empty site filter, so it searches the whole web.
        wSite(0, 2) = myURL
        SortList = New List(Of String)
        ListBox1.Items.Clear()
        For i As Integer = 1 To UBound(wSite)
            If google Then
                ' The site fragment from column 1 goes in unencoded ahead of the keyword, its plus
                ' signs acting as spaces in the query.
                myURL = "https://www.google.co.jp/search?ie=UTF-8&q=" & wSite(i, 1) & myKeyword
            Else
                myURL = "http://search.yahoo.co.jp/search?p=" & wSite(i, 1) & myKeyword & "&aq=-1&oq=&ei=UTF-8&fr=sfp_as&x=wrt"
            End If
            wSite(i, 2) = myURL
        Next
        ' Resetting stage and siteNo before navigating makes the first completion be treated as
        ' row 0's results page.
        stage = 0
        siteNo = 0
        Label1.Text = "只今、" & wSite(siteNo, 0).Trim & "を検索中"
        WebBrowser1.Navigate(wSite(siteNo, 2))
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' The same handler serves every stage. Stage 0 means a results page for row siteNo has
        ' loaded, 1 means the shortener form is open, and 2 means it has returned its result.
        ' Other completions are ignored unless their URL equals myURL; after the last row, siteNo
        ' is past UBound, so a completion at stage 0 is ignored too.
        If stage = 0 And siteNo <= UBound(wSite) Then
            Label1.Text = "只今、" & wSite(siteNo, 0).Trim & "を検索中"
            '検索件数
            If google Then
                ' No stats element means no hits: the row is stored with count 0 and no link,
                ' still added to SortList so it is listed, and the run moves to the next row.
                If WebBrowser1.Document.GetElementById("resultStats") Is Nothing Then
                    wSite(siteNo, 2) = "" : wSite(siteNo, 3) = "0" : wSite(siteNo, 4) = ""
                    SortList.Add(wSite(siteNo, 3).PadLeft(12, "0"c) & "," & siteNo.ToString)
                    stage = 0
                    siteNo = siteNo + 1
                    If siteNo > UBound(wSite) Then TextWrite() : Exit Sub
                    WebBrowser1.Navigate(wSite(siteNo, 2))
                    Exit Sub
                End If
                Dim tempSt As String = WebBrowser1.Document.GetElementById("resultStats").InnerText
                ' For text like "約 4,560 件", the substring stops one character before 件, which
                ' drops the space, and removing "約 " leaves "4,560" for CLng.
                Dim tempNo As Integer = tempSt.IndexOf("件")

                If tempNo > 1 Then

                    tempSt = tempSt.Substring(0, tempNo - 1).Replace("約 ", "").Trim()
                    wSite(siteNo, 3) = CLng(tempSt).ToString()

                    stage = 1
                    WebBrowser1.ScriptErrorsSuppressed = True
                    ' Opening the shortener page moves on to stage 1, where its form is filled
                    ' with this row's search URL.
                    myURL = "http://is.gd/"
                    WebBrowser1.Navigate(myURL)
                End If
            Else
                Dim tempSt As String = WebBrowser1.Document.GetElementById("Sf2").InnerText
                Dim tempNo As Integer = tempSt.IndexOf("件")
                ' Here the count text keeps the character just before 件, and "約" is removed
                ' without a space.
                If tempNo < 1 Then
                    wSite(siteNo, 2) = "" : wSite(siteNo, 3) = "0" : wSite(siteNo, 4) = ""
                    SortList.Add(wSite(siteNo, 3).PadLeft(12, "0"c) & "," & siteNo.ToString)
                    stage = 0
                    siteNo = siteNo + 1
                    If siteNo > UBound(wSite) Then TextWrite() : Exit Sub
                    WebBrowser1.Navigate(wSite(siteNo, 2))
                    Exit Sub
                End If

                tempSt = tempSt.Substring(0, tempNo).Replace("約", "").Trim()
                wSite(siteNo, 3) = CLng(tempSt).ToString()

                stage = 1
                WebBrowser1.ScriptErrorsSuppressed = True
                myURL = "http://is.gd/"
                WebBrowser1.Navigate(myURL)
            End If

        ElseIf e.Url.ToString = myURL And stage = 1 Then
            ' The input named "url" gets the results-page URL kept in column 2, so the short link
            ' points to this row's search results.
            WebBrowser1.Document.GetElementsByTagName("input")("url").SetAttribute("value", wSite(siteNo, 2))
            WebBrowser1.Document.Forms(0).InvokeMember("submit")
            ' The form posts to this page, so the next completion matching it carries the short
            ' URL.
            myURL = "http://is.gd/create.php"
            stage = 2
        ElseIf e.Url.ToString = myURL And stage = 2 Then
            '書く処理
            Dim hozon As String = WebBrowser1.Document.GetElementById("short_url").GetAttribute("value")
            wSite(siteNo, 4) = hozon
            ' The count is padded to 12 digits so text order matches number order; for example,
            ' 1234 from row 3 becomes "000000001234,3".
            SortList.Add(wSite(siteNo, 3).PadLeft(12, "0"c) & "," & siteNo.ToString)
            stage = 0
            siteNo = siteNo + 1
            ' Finishing the last row calls TextWrite instead of navigating, which ends the run.
            If siteNo > UBound(wSite) Then TextWrite() : Exit Sub
            WebBrowser1.Navigate(wSite(siteNo, 2))
        End If
    End Sub

    Private Sub TextWrite()

        SortList.Sort()  '昇順にソートしてSortListに並び替える
        ' Sorting ascending and then reversing puts the largest counts first; ties fall back to
        ' the row text after the comma.
        SortList.Reverse()  '降順に並び替える

        WebBrowser1.Navigate("about:blank")

        Label1.Text = "検索が完了しました"
        Dim sortString As String() = Nothing
        Dim temp As String = ""
        Dim tempOffset As Integer
        For Each s In SortList
            sortString = s.Split(","c)
            temp = Format(CLng(wSite(CInt(sortString(1)), 3)), " #,##0 件   ")
            ' Each count is padded to the width of row 0's formatted count plus 2, so counts that
            ' are not wider than row 0's line up on the right; for example, 1234 formats as "
            ' 1,234 件   ".
            tempOffset = Format(CLng(wSite(0, 3)), " #,##0 件   ").Length

            ' Fields are tab-separated so ListBox1_Click can split out the short link as the third
            ' field.
            ListBox1.Items.Add(temp.PadLeft(tempOffset + 2, " "c) & vbTab & wSite(CInt(sortString(1)), 0) & vbTab & wSite(CInt(sortString(1)), 4))

        Next
    End Sub

    Private Sub ListBox1_Click(sender As Object, e As EventArgs) Handles ListBox1.Click
        Dim lineText As String = ListBox1.Text
        Dim links() As String = lineText.Split(CChar(vbTab))
        If lineText.Length = 0 Then Exit Sub
        ' Rows with no result have an empty link, so only a link longer than 4 characters is
        ' opened.
        If links(2).Trim.Length > 4 Then
            ' When checked, the link opens in the system's default handler instead of the form's
            ' browser.
            If CheckBox1.Checked Then
                System.Diagnostics.Process.Start(links(2).Trim)
            Else
                Me.WebBrowser1.Navigate(links(2).Trim)
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim myClip As String = ""
        myClip &= "ちょっと便利なサイト内検索ソフト(08_Int_25)を使って、" & vbCrLf
        myClip &= "キーワード【" & TextBox1.Text & "】での検索結果" & vbCrLf & vbCrLf
        For i As Integer = 0 To ListBox1.Items.Count - 1
            myClip &= ListBox1.Items(i).ToString & vbCrLf
        Next
        ' Passing True keeps the text on the clipboard after the application exits.
        Clipboard.SetDataObject(myClip, True)
    End Sub

    '戻る
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If WebBrowser1.CanGoBack = True Then
            WebBrowser1.GoBack()
        End If
    End Sub
    '進む
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If WebBrowser1.CanGoForward = True Then
            WebBrowser1.GoForward()
        End If
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Location and size come from the values FormClosing saved last time.
        Me.Location = My.Settings.FormLocation
        Me.Size = My.Settings.FormSize
        '--------------------------------------------------------
        wSite(0, 0) = "■ウェブ全体　　　　         "
        ' Column 0 is the display name shown in the list, and column 1 is the site filter put
        ' before the keyword.
        wSite(0, 1) = ""
        '
        wSite(1, 0) = "★サンプル集(管理人)     "
        wSite(1, 1) = "+site:samples.example/+"
        '
        wSite(2, 0) = "●msdn.microsoft.com/        "
        wSite(2, 1) = "+site:msdn.microsoft.com/+"
        '
        wSite(3, 0) = "教えて！goo                  "
        wSite(3, 1) = "+site:oshiete.goo.ne.jp/+"
        '
        wSite(4, 0) = "Programing Library           "
        wSite(4, 1) = "+site:homepage1.nifty.com/MADIA/+"
        '
        wSite(5, 0) = "わんくま同盟のBBS            "
        wSite(5, 1) = "+site:bbs.wankuma.com/+"
        '
        wSite(6, 0) = "VB初心者友の会               "
        wSite(6, 1) = "+site:gizcollabo.jp/vbtomo/+"
        '
        wSite(7, 0) = "DOBON.NET                    "
        wSite(7, 1) = "+site:dobon.net/+"
        '
        wSite(8, 0) = "Yahoo!知恵袋 　　　　　      "
        wSite(8, 1) = "+site:chiebukuro.yahoo.co.jp/+"
        '
        wSite(9, 0) = "VB中学校(掲示板) 　　        "
        wSite(9, 1) = "+site:rucio.cloudapp.net/+"
        '
        wSite(10, 0) = "VB中学校(一般)  　　         "
        wSite(10, 1) = "+site:homepage1.nifty.com/rucio/+"
        '
        wSite(11, 0) = "C# と VB.NETの入門サイト     "
        wSite(11, 1) = "+site:jeanne.wankuma.com/+"
        '
        wSite(12, 0) = "moug モーグ(VBA)  　　　     "
        wSite(12, 1) = "+site:moug.net/+"
        '
        wSite(13, 0) = "Visual Basic Station         "
        wSite(13, 1) = "+site:vbstation.net/+"
        '
        wSite(14, 0) = "NonSoft　　　　　　          "
        wSite(14, 1) = "+site:homepage2.nifty.com/nonnon/+"
        '--------------------------------------------------------
        Me.TopMost = True
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        My.Settings.FormLocation = Me.Location
        My.Settings.FormSize = Me.Size
    End Sub

End Class
