Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit
Imports _41_Sft_11

' Run with MONO_BROWSER_ENGINE=webkit and the engine stand-in of stubs/ on MONO_PATH (README).
Public Class Form1Tests

    ' Hits for "listbox" in stubs/Engine/pages.txt, by site name; every other site has none.
    Private Shared ReadOnly ListBoxHits As New Dictionary(Of String, Integer) From {
        {"■ウェブ全体", 15}, {"DOBON.NET", 5}, {"★サンプル集(管理人)", 3}, {"●msdn.microsoft.com/", 2},
        {"わんくま同盟のBBS", 1}, {"Programing Library", 1}, {"C# と VB.NETの入門サイト", 1}}

    Private ReadOnly errors As New List(Of Exception)

    ' Types the keyword, picks the engine and presses 検索開始, then pumps messages until the
    ' search is done (or 30 seconds have passed).
    Private Sub Search(form As Form1, keyword As String, yahoo As Boolean)
        AddHandler Application.ThreadException, Sub(sender, e) errors.Add(e.Exception)
        form.TextBox1.Text = keyword
        form.RadioButton1.Checked = Not yahoo
        form.RadioButton2.Checked = yahoo
        form.Button1.PerformClick()
        Dim timeout As Date = Date.Now.AddSeconds(30)
        Do While form.Label1.Text <> "検索が完了しました" AndAlso Date.Now < timeout
            Application.DoEvents()
        Loop
        Application.DoEvents()
    End Sub

    ' 15 lines from high count to low, each with the count that pages.txt gives and a short link
    ' exactly where there are hits, and no exception on the way.
    Private Sub AssertListed(form As Form1, hits As Dictionary(Of String, Integer))
        Assert.Empty(errors)
        Assert.Equal("検索が完了しました", form.Label1.Text)
        Assert.Equal(15, form.ListBox1.Items.Count)
        Dim before As Integer = Integer.MaxValue
        For Each line As String In form.ListBox1.Items
            Dim fields As String() = line.Split(ControlChars.Tab)
            Dim count As Integer = CInt(fields(0).Replace("件", ""))
            Dim expected As Integer = 0
            hits.TryGetValue(fields(1).Trim(), expected)
            Assert.Equal(expected, count)
            Assert.True(count <= before, "not ordered by count: " & line)
            Assert.Equal(count > 0, fields(2).StartsWith("http://is.gd/"))
            before = count
        Next
    End Sub

    <Fact>
    Public Sub GoogleSearchListsSitesByCount()
        Using form As New Form1()
            form.Show()
            Search(form, "listbox", yahoo:=False)
            AssertListed(form, ListBoxHits)
        End Using
    End Sub

    <Fact>
    Public Sub YahooSearchListsSitesByCount()
        Using form As New Form1()
            form.Show()
            Search(form, "listbox", yahoo:=True)
            AssertListed(form, ListBoxHits)
        End Using
    End Sub

    <Fact>
    Public Sub KeywordFoundNowhereListsEverySiteWithNoHits()
        Using form As New Form1()
            form.Show()
            Search(form, "存在しない語", yahoo:=False)
            AssertListed(form, New Dictionary(Of String, Integer))
        End Using
    End Sub

    <Fact>
    Public Sub WindowPlaceAndSizeAreRemembered()
        Dim settings = _41_Sft_11.My.MySettings.Default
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
        Assert.Equal(New Point(150, 90), settings.FormLocation)
        Assert.Equal(New Size(600, 400), settings.FormSize)
    End Sub

End Class
