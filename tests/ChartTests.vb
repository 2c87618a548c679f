' The Swiss Ephemeris keeps global state (sidereal mode, ephemeris path), so no test runs in parallel.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Charts through native.calculate, checked against Debian's swetest for the same moment and place.
''' </summary>
Public Class ChartTests
    ' 15 June 1990, 08:30 in zone 3:30 with one hour of DST, is 04:00 UT; Tehran, Placidus.
    Private Shared Function Calculate(ByVal ParamArray changes As String()) As Native.native
        Dim chart As New Native.native
        chart.setting = New Dictionary(Of String, String) From {
            {"name", "test"}, {"Year", "1990"}, {"Month", "6"}, {"Day", "15"}, {"Hour", "8"}, {"Minute", "30"}, {"Second", "0"},
            {"zoneh", "3"}, {"zonem", "30"}, {"dsth", "1"}, {"dstm", "0"}, {"lon1", "51"}, {"lon2", "25"}, {"lon3", "E"},
            {"lat1", "35"}, {"lat2", "41"}, {"lat3", "N"}, {"place", "Tehran"}, {"mode", "tropical"}, {"nodes", "true"},
            {"house", "P"}, {"ayanamsa_type", "0"}, {"print", "none"}, {"colors", ""}}
        For Each change In changes
            Dim pair = change.Split("="c)
            chart.setting(pair(0)) = pair(1)
        Next
        chart.calculate()
        Return chart
    End Function

    Private Shared Sub Near(ByVal expected As Double, ByVal actual As Double)
        Assert.InRange(actual, expected - 0.001, expected + 0.001)
    End Sub

    <Fact>
    Public Sub TropicalChartAgreesWithSwetest()
        Dim chart = Calculate()
        Near(83.8111825, chart.Sun.Longitude)
        Near(340.9236882, chart.moon.Longitude)
        Near(2.8028732, CDbl(chart.moon.latitude))
        Near(13.245107, chart.moon.Speed)
        Near(106.0268128, chart.chiron.Longitude)
        Near(83.2593318, chart.Sun.rectangle)
        Near(23.2974349, chart.Sun.declination)
        Near(118.1109475, chart.cusps(1))
        Near(15.849611, chart.cusps(10))
        Near(118.1109475, chart.Ascendant.Longitude)
        Near(308.1166589, chart.rahu.Longitude)
    End Sub

    <Fact>
    Public Sub SiderealChartUsesTheChosenAyanamsa()
        Dim chart = Calculate("mode=sidereal", "ayanamsa_type=1")
        Assert.Equal(1, chart.ayanamsa_type)
        Near(23.7272899, chart.ayanamsa)
        Near(60.0838926, chart.Sun.Longitude)
        Near(94.3836576, chart.cusps(1))
        Near(352.1223211, chart.cusps(10))
        Near(94.3836576, chart.Ascendant.Longitude)
    End Sub

    <Fact>
    Public Sub KetuStandsOppositeTheMeanNode()
        Dim chart = Calculate("nodes=mean")
        Near(309.7155402, chart.rahu.Longitude)
        Near(129.7155402, chart.ketu.Longitude)
        Assert.Equal(chart.rahu.Speed, chart.ketu.Speed)
    End Sub

    <Fact>
    Public Sub UniversalHourBelowZeroFallsOnThePreviousDay()
        ' 04:15 in zone 5:30 is 22:45 UT on the day before.
        Dim chart = Calculate("Year=2000", "Month=1", "Day=1", "Hour=4", "Minute=15", "zoneh=5", "zonem=30", "dsth=0")
        Assert.Equal(-1.25, CDbl(chart.mainhour))
        Near(2451544.5 - 1.25 / 24, chart.JDN)
    End Sub

    <Fact>
    Public Sub YearBelowOneIsCountedAstronomically()
        ' 100 BC is the astronomical year -99.
        Dim chart = Calculate("Year=-100", "Month=1", "Day=1", "Hour=12", "Minute=0", "zoneh=0", "zonem=0", "dsth=0")
        Assert.Equal(-100, chart.year)
        Near(1684901.0, chart.JDN)
    End Sub
End Class
