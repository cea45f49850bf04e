Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports _41_Sft_11

' Run with MONO_BROWSER_ENGINE=webkit and the engine stand-in of stubs/ on MONO_PATH (README).
Public Class Form1Tests

    ' Hits for "listbox" in stubs/Engine/pages.txt, by site name; every other site has none.
    Private Shared ReadOnly ListBoxHits As New Dictionary(Of String, Long) From {
        {"■ウェブ全体", 15}, {"DOBON.NET", 5}, {"★サンプル集(管理人)", 3}, {"●msdn.microsoft.com/", 2},
        {"わんくま同盟のBBS", 1}, {"Programing Library", 1}, {"C# と VB.NETの入門サイト", 1}}
    ' Hits for "ニュース": more than an Integer holds, all on the whole web.
    Private Shared ReadOnly NewsHits As New Dictionary(Of String, Long) From {{"■ウェブ全体", 2300000000}}

    Private ReadOnly errors As New List(Of Exception)

    ' Shows a Form1, types the keyword, picks the engine and presses 検索開始, then waits until the
    ' search is done.
    Private Function Searched(keyword As String, yahoo As Boolean) As Form1
        ' The handler is attached before the form exists, so exceptions raised during the form's
        ' first loads are captured too.
        AddHandler Application.ThreadException, Sub(sender, e) errors.Add(e.Exception)
        Dim form As New Form1()
        form.Show()
        form.TextBox1.Text = keyword
        form.RadioButton1.Checked = Not yahoo
        form.RadioButton2.Checked = yahoo
        form.Button1.PerformClick()
        ' Label1 shows "検索が完了しました" only when the search is done; if that never happens, Pump gives
        ' up after 30 seconds and the assertions that follow fail.
        Pump(Function() form.Label1.Text = "検索が完了しました")
        Return form
    End Function

    ' Pumps messages until done says so or the seconds have passed, then once more.
    Private Shared Sub Pump(done As Func(Of Boolean), Optional seconds As Double = 30)
        Dim timeout As Date = Date.Now.AddSeconds(seconds)
        Do While Not done() AndAlso Date.Now < timeout
            Application.DoEvents()
        Loop
        ' The extra pass runs messages posted during the last step, such as the load events that
        ' Browser raises through BeginInvoke, before the caller asserts.
        Application.DoEvents()
    End Sub

    ' A click on ListBox1, as the mouse raises it.
    Private Shared Sub ClickList(form As Form1, index As Integer)
        form.ListBox1.SelectedIndex = index
        ' Setting SelectedIndex does not raise Click, and Control.OnClick is protected, so it is
        ' invoked through reflection to run the form's Click handlers.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.ListBox1, {EventArgs.Empty})
        Pump(Function() False, 0.5)
    End Sub

    ' 15 lines from high count to low, each with the count that pages.txt gives and a short link
    ' exactly where there are hits, and no exception on the way.
    Private Sub AssertListed(form As Form1, hits As Dictionary(Of String, Long))
        Assert.Empty(errors)
        Assert.Equal("検索が完了しました", form.Label1.Text)
        Assert.Equal(15, form.ListBox1.Items.Count)
        ' Starting at Long.MaxValue lets the first line pass the ordering check whatever its
        ' count.
        Dim before As Long = Long.MaxValue
        For Each line As String In form.ListBox1.Items
            Dim fields As String() = line.Split(ControlChars.Tab)
            Dim count As Long = CLng(fields(0).Replace("件", ""))
            Dim expected As Long = 0
            ' A site that is not in hits keeps the expected count of 0.
            hits.TryGetValue(fields(1).Trim(), expected)
            Assert.Equal(expected, count)
            Assert.True(count <= before, "not ordered by count: " & line)
            ' A short is.gd link is expected exactly when the count is above zero.
            Assert.Equal(count > 0, fields(2).StartsWith("http://is.gd/"))
            before = count
        Next
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub SearchListsSitesByCount(yahoo As Boolean)
        Using form As Form1 = Searched("listbox", yahoo)
            AssertListed(form, ListBoxHits)
        End Using
        ' 2,300,000,000 hits exceed Integer.MaxValue (2,147,483,647), so this search only passes
        ' if counts are parsed and kept as Long.
        Using form As Form1 = Searched("ニュース", yahoo)
            AssertListed(form, NewsHits)
        End Using
    End Sub

    <Fact>
    Public Sub KeywordFoundNowhereListsEverySiteWithNoHits()
        Using form As Form1 = Searched("存在しない語", yahoo:=False)
            AssertListed(form, New Dictionary(Of String, Long))
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnLineOpensItsResult()
        Using form As Form1 = Searched("listbox", yahoo:=False)
            ' Index -1 means no selection; the click must neither navigate nor throw.
            ClickList(form, -1)
            ' Lines are ordered by count, so the last line has no hits in this data and its click
            ' must leave the browser at about:blank.
            ClickList(form, form.ListBox1.Items.Count - 1)
            Assert.Equal("about:blank", form.WebBrowser1.Url.ToString())
            ClickList(form, form.ListBox1.Items.Cast(Of String).ToList().FindIndex(Function(line) line.Contains("DOBON.NET")))
            Assert.Equal("https://www.google.co.jp/search?ie=UTF-8&q=+site:dobon.net/+listbox", form.WebBrowser1.Url.ToString())
            Assert.Empty(errors)
        End Using
    End Sub

    <Fact>
    Public Sub BackAndForwardMoveTheBrowser()
        Using form As New Form1()
            form.Show()
            ' Back before any navigation has no history to go back to, so Url stays Nothing.
            form.Button3.PerformClick()
            Pump(Function() False, 0.5)
            Assert.Null(form.WebBrowser1.Url)
        End Using
        Using form As Form1 = Searched("listbox", yahoo:=False)
            ClickList(form, 0)
            Dim result As Uri = form.WebBrowser1.Url
            form.Button3.PerformClick()
            Pump(Function() False, 0.5)
            ' Back lands on about:blank, so that page sits in the history right before the clicked
            ' result, and Forward returns to the result.
            Assert.Equal("about:blank", form.WebBrowser1.Url.ToString())
            form.Button4.PerformClick()
            Pump(Function() False, 0.5)
            Assert.Equal(result, form.WebBrowser1.Url)
            Assert.Empty(errors)
        End Using
    End Sub

    <Fact>
    Public Sub CopyPutsTheListOnTheClipboard()
        Using form As Form1 = Searched("listbox", yahoo:=False)
            form.Button2.PerformClick()
            Dim expected As String = "ちょっと便利なサイト内検索ソフト(08_Int_25)を使って、" & vbCrLf & "キーワード【listbox】での検索結果" & vbCrLf & vbCrLf
            For Each line As String In form.ListBox1.Items
                expected &= line & vbCrLf
            Next
            Assert.Equal(expected, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub WindowPlaceAndSizeAreRemembered()
        Dim settings = _41_Sft_11.My.MySettings.Default
        ' The settings are written before the form is created, so the test checks that the form
        ' reads them when it loads.
        settings.FormLocation = New Point(120, 80)
        settings.FormSize = New Size(520, 330)
        Using form As New Form1()
            form.Show()
            Application.DoEvents()
            Assert.Equal(New Point(120, 80), form.Location)
            Assert.Equal(New Size(520, 330), form.Size)
            form.Location = New Point(150, 90)
            form.Size = New Size(600, 400)
            form.Close()
        End Using
        ' Closing the form must save its last place and size back into the settings.
        Assert.Equal(New Point(150, 90), settings.FormLocation)
        Assert.Equal(New Size(600, 400), settings.FormSize)
    End Sub

End Class
