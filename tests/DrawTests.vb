''' <summary>
''' Both chart drawings on a 400 x 400 bitmap, each trikona in a solid colour of its own.
''' </summary>
Public Class DrawTests
    Private Shared Function Paint(ByVal south As Boolean, ByVal ascendant As Short) As Bitmap
        Dim chart As New Native.native
        chart.Colorsetting.Dcolor1 = Color.Lime : chart.Colorsetting.Dcolor2 = Color.Lime
        chart.Colorsetting.Acolor1 = Color.Red : chart.Colorsetting.Acolor2 = Color.Red
        chart.Colorsetting.Kcolor1 = Color.Blue : chart.Colorsetting.Kcolor2 = Color.Blue
        chart.Colorsetting.Mcolor1 = Color.Yellow : chart.Colorsetting.Mcolor2 = Color.Yellow
        Dim list As New ArrayList
        For i = 0 To 12
            list.Add(New draw.chartSummary)
        Next
        Dim bmp As New Bitmap(400, 400)
        Dim gr = Graphics.FromImage(bmp)
        If south Then
            Call New draw().South_chart(gr, 400, 400, chart, ascendant, True, False, list)
        Else
            Call New draw().North_chart(gr, 400, 400, chart, ascendant, True, False, list)
        End If
        gr.Dispose()
        Return bmp
    End Function

    Private Shared Sub Colour(ByVal expected As Color, ByVal bmp As Bitmap, ByVal x As Integer, ByVal y As Integer)
        Assert.Equal(expected.ToArgb(), bmp.GetPixel(x, y).ToArgb())
    End Sub

    <Fact>
    Public Sub SouthChartColoursSignsByTrikonaAndMarksTheAscendant()
        Dim bmp = Paint(True, 2)
        Colour(Color.Lime, bmp, 150, 50)   ' Aries
        Colour(Color.Red, bmp, 250, 50)    ' Taurus
        Colour(Color.Blue, bmp, 350, 50)   ' Gemini
        Colour(Color.Yellow, bmp, 350, 150) ' Cancer
        Colour(Color.Red, bmp, 50, 250)    ' Capricorn
        Colour(Color.Blue, bmp, 50, 150)   ' Aquarius
        Colour(Color.Yellow, bmp, 50, 50)  ' Pisces
        ' Taurus's marker runs from (231, 100) to (200, 69).
        Colour(Color.Black, bmp, 215, 84)
        Colour(Color.Red, bmp, 215, 60)
    End Sub

    <Fact>
    Public Sub NorthChartColoursHousesByTrikonaAndWritesTheAscendant()
        Dim bmp = Paint(False, 7)
        Colour(Color.Lime, bmp, 200, 40)   ' house 1
        Colour(Color.Red, bmp, 100, 20)    ' house 2
        Colour(Color.Blue, bmp, 20, 100)   ' house 3
        Colour(Color.Yellow, bmp, 120, 200) ' house 4
        Colour(Color.Lime, bmp, 20, 300)   ' house 5
        Colour(Color.Blue, bmp, 380, 100)  ' house 11
        Dim dark = 0
        For x = 190 To 210
            For y = 180 To 195
                If bmp.GetPixel(x, y).GetBrightness() < 0.3 Then dark += 1
            Next
        Next
        Assert.InRange(dark, 5, 300)
    End Sub

    <Fact>
    Public Sub HouseTextPacksTwoToALineOrOneInTheSideHouses()
        Dim d As New draw
        Dim houses(13, 1)
        For Each body In {"Su", "Mo", "Ma"}
            d.addhouse_n(houses, 1, body)
            d.addhouse_n(houses, 3, body)
            d.addhouse_n(houses, 13, body)
            d.addhouse_s(houses, 5, body)
        Next
        Assert.Equal("Su Mo" & vbCrLf & "Ma", houses(1, 0))
        Assert.Equal("Su" & vbCrLf & "Mo" & vbCrLf & "Ma" & vbCrLf, houses(3, 0))
        Assert.Null(houses(13, 0))
        Assert.Equal("Su Mo" & vbCrLf & "Ma", houses(5, 0))
    End Sub
End Class
