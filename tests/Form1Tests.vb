Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit
Imports _41_Sft_11

Public Class Form1Tests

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
