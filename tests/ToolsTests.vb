''' <summary>
''' Degree and time formatting, sign arithmetic, dates and names.
''' </summary>
Public Class ToolsTests
    <Fact>
    Public Sub FormatsDegreesAndHours()
        Dim t As New Tools
        Assert.Equal("-12:30", t.Todeg2(-12.5))
        Assert.Equal("1:30:00", t.ToHour(1.5))
        Assert.Equal("10°30'45''", t.Outdeg3(10.5125))
        Assert.Equal({"10:06", "10:06:00", "10°06'0''"}, {t.Todeg2(10.1), t.ToHour(10.1), t.Outdeg3(10.1)})
    End Sub

    <Fact>
    Public Sub RoundsHourSecondsButCutsMinutesAndArcSeconds()
        Dim t As New Tools
        Assert.Equal({"1:59", "2:00:00", "1°59'59''"}, {t.Todeg2(1.99999), t.ToHour(1.99999), t.Outdeg3(1.99999)})
    End Sub

    <Fact>
    Public Sub FindsSignsAndWrapsSignNumbers()
        Dim t As New Tools
        Assert.Equal(1, t.FindSign(0))
        Assert.Equal(12, t.FindSign(359))
        Assert.Equal(15.5, t.signdeg(45.5))
        Assert.Equal("1", t.setsign(13))
        Assert.Equal("12", t.setsign(24))
    End Sub

    <Fact>
    Public Sub GregorianDateGivesWeekdayJulianDayAndPersianDate()
        Dim pd = New Tools().MyPd(2000, 1, 1, 0, 0, 0)
        Assert.Equal("Saturday", pd.DayOfWeek)
        Assert.Equal(2451544.5, CDbl(pd.JD))
        Assert.Equal({1378, 10, 11}, {CInt(pd.year), CInt(pd.month), CInt(pd.day)})
    End Sub

    <Fact>
    Public Sub JulianDayGivesGregorianAndPersianDates()
        Dim t As New Tools
        Assert.Equal(New Double() {2000, 3, 20, 18}, t.JD_to_Greg(2451624.25))
        Dim persian = t.JD_to_Persian(2451624.25)
        Assert.Equal({1379, 1, 1, 18}, {CInt(persian(0)), CInt(persian(1)), CInt(persian(2)), CInt(persian(3))})
    End Sub

    <Fact>
    Public Sub NamesTheBodiesInEachLanguage()
        Dim chart As New Native.native
        Dim n As New names
        n.SetPersian()
        n.setchart(chart)
        Assert.Equal("خورشید", chart.Sun.Name)
        n.SetArabic()
        n.setchart(chart)
        Assert.Equal("شمس", chart.Sun.Name)
        n.SetEnglish()
        n.setchart(chart)
        Assert.Equal({"As", "Ke"}, {chart.Ascendant.Name, chart.ketu.Name})
        Assert.Equal("Pis", n.Signs(12))
        Assert.Equal("Shripati", n.Houses(11))
    End Sub
End Class
