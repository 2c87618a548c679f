''' <summary>
''' Calculates a chart from key=value arguments (mode=sidereal house=P ...), prints it and draws
''' south.png and north.png. With no arguments calculate works from the stored defaults.
''' </summary>
Module Program
    Sub Main(ByVal args As String())
        Dim chart As New Native.native
        If args.Length > 0 Then
            chart.setting = New Dictionary(Of String, String)
            For Each arg In args
                Dim pair = arg.Split(New Char() {"="c}, 2)
                chart.setting(pair(0)) = pair(1)
            Next
        End If
        chart.calculate()

        Dim names As New Native.names
        names.SetEnglish()
        names.setchart(chart)
        Dim t As New Native.Tools
        Dim bodies = New Native.Planet() {chart.Ascendant, chart.Sun, chart.moon, chart.mars, chart.mercury, chart.jupiter, chart.venus, chart.saturn, chart.rahu, chart.ketu, chart.uranus, chart.neptune, chart.pluto}
        For Each body In bodies
            Console.WriteLine("{0} {1} {2}", body.Name, names.Signs(t.FindSign(body.Longitude)), t.Outdeg3(t.signdeg(body.Longitude)))
        Next
        For i = 1 To 12
            Console.WriteLine("Cusp {0} {1}", i, t.Outdeg3(chart.cusps(i)))
        Next
        Console.WriteLine("Ayanamsa {0} {1}", names.Ayanamsa(chart.ayanamsa_type), t.Outdeg3(chart.ayanamsa))
        Dim persian = t.JD_to_Persian(chart.JDN)
        Console.WriteLine("Persian date {0}/{1}/{2}", persian(0), persian(1), persian(2))

        Dim d As New Native.draw
        Dim ascendant As Short = t.FindSign(chart.Ascendant.Longitude)
        Dim south(12, 1), north(12, 1)
        For Each body In bodies.Skip(1)
            Dim sign As Integer = t.FindSign(body.Longitude)
            d.addhouse_s(south, sign, body.Name)
            d.addhouse_n(north, CInt(t.setsign(sign - ascendant + 13)), body.Name)
        Next
        Save("south.png", Sub(gr, list) d.South_chart(gr, 400, 400, chart, ascendant, True, False, list), south)
        Save("north.png", Sub(gr, list) d.North_chart(gr, 400, 400, chart, ascendant, True, False, list), north)
    End Sub

    Private Sub Save(ByVal file As String, ByVal paint As Action(Of Graphics, ArrayList), ByVal houses As Object(,))
        Dim list As New ArrayList
        For i = 0 To 12
            list.Add(New Native.draw.chartSummary With {.PlanetName = houses(i, 0)})
        Next
        Using bmp As New Bitmap(400, 400), gr = Graphics.FromImage(bmp)
            paint(gr, list)
            bmp.Save(file, ImageFormat.Png)
        End Using
        Console.WriteLine("Wrote " & file)
    End Sub
End Module
