' Computes a chart from a settings dictionary: calculate loads settings and colors when they are
' absent, copies the birth data into properties, converts local time to a decimal hour, and drives
' one computechart instance to fill the house cusps, the Ascendant and the position data of each
' listed body. Each Planet's ID selects its body in computechart; rahu reuses the mean or true
' node ID and ketu is rebuilt from rahu afterwards. setSetting builds default settings stamped
' with the current time and loads the color template, while setColorSetting loads only the
' template. State is shared through the setting dictionary, the Colorsetting object and the Planet
' fields, so calculate must run before those values are read.
Option Explicit On
Imports System.Drawing
Public Class native
    Public setting As Generic.Dictionary(Of String, String)
    Public Colorsetting As New Colorsetting
    Public Colorarray(100)
    Dim planetlistarry_all As New ArrayList
    ''' <summary>
    ''' Holds 14 slots, but calculate only fills indexes 1 to 12; slots 0 and 13 are not written
    ''' here.
    ''' </summary>
    Dim cusparray(13)
    Public moon As New Planet
    Public mercury As New Planet
    Public mars As New Planet
    Public saturn As New Planet
    Public jupiter As New Planet
    Public venus As New Planet
    Public rahu As New Planet
    Public ketu As New Planet
    Public uranus As New Planet
    Public neptune As New Planet
    Public pluto As New Planet
    Public mean_node As New Planet
    Public true_node As New Planet
    Public mean_apog As New Planet
    Public oscu_apog As New Planet
    Public earth As New Planet
    Public intp_apog As New Planet
    Public inp_preg As New Planet
    Public Ascendant As New Planet
    Public Sun As New Planet
    Public housesystem
    Property cusps As Array
        Get
            Return cusparray
        End Get
        Set(value As Array)
            cusparray = value
        End Set
    End Property

    Property ceres As New Planet
    Property lilith As New Planet
    Property vesta As New Planet
    Property chiron As New Planet
    Property pallas As New Planet
    Property juno As New Planet
    Property pholus As New Planet
    Property dsth As Integer
    Property dstm As Integer
    Property lat1 As Integer
    Property lat2 As Integer
    Property lat3 As String
    Property lon1 As Integer
    Property lon2 As Integer
    Property lon3 As String
    Property zonem As Double
    Property zoneh As Integer
    Property day As Integer
    Property month As Integer
    Property year As Integer
    Property second As Integer
    Property minute As Double
    Property hour As Double
    Property name As String
    Property place As String
    Property ayanamsa As Double
    Property ayanamsa_type As Integer
    Property JDN As Double
    ''' <summary>
    ''' The steps run in a fixed order: settings, then place and chart time, then ayanamsa, cusps
    ''' and angles, then the bodies.
    ''' </summary>
    Sub calculate()

        'set variables
        If setting Is Nothing Then
            setSetting()
        Else
            If setting("mode") = "" Then
                setSetting()
            End If
        End If

        If setting("print") = "color" Then
            ' An L1 whose Name is "0" is treated as not yet loaded, so colors are read from the
            ' template named by setting("colors").
            If Colorsetting.L1.Name = "0" Then
                setColorSetting()
            End If
        End If
        Dim nodes As String = setting("nodes")
        Dim house As String = setting("house")
        ' These assignments convert strings implicitly; a non-numeric value for a numeric property
        ' throws InvalidCastException.
        ayanamsa_type = setting("ayanamsa_type")
        Dim mode As String = setting("mode")
        name = setting("name")
        lon1 = setting("lon1")
        lon2 = setting("lon2")
        lon3 = setting("lon3")
        lat1 = setting("lat1")
        lat2 = setting("lat2")
        lat3 = setting("lat3")
        zoneh = setting("zoneh")
        zonem = setting("zonem")
        year = setting("Year")
        month = setting("Month")
        day = setting("Day")
        hour = setting("Hour")
        minute = setting("Minute")
        second = setting("Second")
        place = setting("place")
        dsth = setting("dsth")
        dstm = setting("dstm")

        housesystem = house
        Dim fhour
        Dim fminute
        ' Subtracts zone and daylight offsets from local time; for 14:45 local with zone 5:30 and
        ' no DST, fhour is 9 and fminute is 15.
        fhour = hour - zoneh - dsth
        fminute = minute - zonem - dstm
        ' The rollover leaves fhour + fminute / 60 unchanged (75 minutes becomes 15 plus one
        ' hour); negative minutes are not adjusted but still sum correctly below.
        If fminute > 60 Then
            fminute = fminute - 60
            fhour = fhour + 1
        End If

        ' Decimal hour passed to computechart; for 14:45:30 with zone 5:30 it is 9 + 0.25 +
        ' 0.008333 = 9.258333.
        mainhour = fhour + fminute / 60 + second / 3600
        Dim c As New computechart

        c.set_place(lon1, lon2, lon3, lat1, lat2, lat3)

        ' Years below 1 are shifted up by one only for computechart, e.g. -500 is passed as -499,
        ' and shifted back after JDN is read so the stored year stays as entered.
        If year < 1 Then
            year = year + 1
        End If
        ' In VB a Nothing string compares equal to "", so a Nothing path is passed as an empty
        ' string.
        If TashtarPath = "" Then
            c.set_chart(year, month, day, mainhour, "")
        Else
            c.set_chart(year, month, day, mainhour, TashtarPath)
        End If
        ' set_ayanamsha comes first, so sidereal cusps and Ascendant use its ayanamsa.
        ayanamsa = c.set_ayanamsha(ayanamsa_type, mode)
        c.set_cusp(house, mode)
        For x = 1 To 12
            cusparray(x) = c.get_cusp(x)
        Next
        c.set_ascmc(house, mode)
        ' Read only after set_chart, which fixes the date and time it reports.
        JDN = c.jul_day()
        If year < 1 Then
            year = year - 1
        End If

        ' IDs select the body in set_planet; mean_node, true_node, mean_apog and oscu_apog get IDs
        ' but are not added to the list, so calculate computes no positions for them.
        Sun.ID = 0
        moon.ID = 1
        mercury.ID = 2
        venus.ID = 3
        mars.ID = 4
        jupiter.ID = 5
        saturn.ID = 6
        uranus.ID = 7
        neptune.ID = 8
        pluto.ID = 9
        mean_node.ID = 10
        true_node.ID = 11
        mean_apog.ID = 12
        oscu_apog.ID = 13
        earth.ID = 14
        chiron.ID = 15
        pholus.ID = 16
        ceres.ID = 17
        pallas.ID = 18
        juno.ID = 19
        vesta.ID = 20
        intp_apog.ID = 21
        inp_preg.ID = 22

        ' The Ascendant stays out of the body list; its longitude comes from the first angle set
        ' by set_ascmc.
        Ascendant.ID = -1
        Ascendant.Longitude = c.get_ascmc(0)


        ketu.ID = 23


        ' Only the exact value "mean" picks the mean node; any other value, including empty, picks
        ' the true node.
        If nodes = "mean" Then
            rahu.ID = 10
        Else
            rahu.ID = 11
        End If

        ' The list is a field that is appended to on every call and never cleared here.
        planetlistarry_all.Add(Sun)
        planetlistarry_all.Add(moon)
        planetlistarry_all.Add(mercury)
        planetlistarry_all.Add(venus)
        planetlistarry_all.Add(mars)
        planetlistarry_all.Add(jupiter)
        planetlistarry_all.Add(saturn)
        planetlistarry_all.Add(uranus)
        planetlistarry_all.Add(neptune)
        planetlistarry_all.Add(pluto)
        planetlistarry_all.Add(rahu)
        planetlistarry_all.Add(ketu)
        planetlistarry_all.Add(earth)
        planetlistarry_all.Add(chiron)
        planetlistarry_all.Add(pholus)
        planetlistarry_all.Add(ceres)
        planetlistarry_all.Add(pallas)
        planetlistarry_all.Add(juno)
        planetlistarry_all.Add(vesta)
        planetlistarry_all.Add(intp_apog)
        planetlistarry_all.Add(inp_preg)
        For Each pl As Planet In planetlistarry_all
            ' The third argument selects the component: 0 longitude, 1 latitude, 2 distance
            ' (rounded to six places), 3 speed; set_planet_EQ uses 1 for declination and 0 for
            ' rectangle.
            pl.Longitude = c.set_planet(pl.ID, mode, 0)
            pl.Speed = c.set_planet(pl.ID, mode, 3)
            pl.latitude = c.set_planet(pl.ID, mode, 1)
            pl.distance = Math.Round(c.set_planet(pl.ID, mode, 2), 6)
            pl.declination = c.set_planet_EQ(pl.ID, mode, 1)
            pl.rectangle = c.set_planet_EQ(pl.ID, mode, 0)
        Next

        ' Must follow the loop, which also fills ketu from ID 23; e.g. rahu at 350.5 gives ketu
        ' (530.5 Mod 360) = 170.5, while ketu's latitude, distance and declination keep the loop's
        ' values.
        ketu.Longitude = (rahu.Longitude + 180) Mod 360
        ketu.Speed = rahu.Speed
    End Sub
    ''' <summary>
    ''' Untyped, so it holds whatever the decimal-hour expression yields.
    ''' </summary>
    Public mainhour
    Property TashtarPath As String
    ''' <summary>
    ''' Replaces setting with the stored variables, adds the current date and time as chart time and
    ''' "prasna" as name, then loads the color template.
    ''' </summary>
    Private Sub setSetting()
        Dim cv As New cls_ivariables

        cv.TashtarPath = TashtarPath
        setting = cv.getVariable("", "")
        ' Dictionary.Add throws ArgumentException if getVariable already returned any of these
        ' keys.
        setting.Add("Year", Date.Now.Year)
        setting.Add("Month", Date.Now.Month)
        setting.Add("Day", Date.Now.Day)
        setting.Add("Hour", Date.Now.Hour)
        setting.Add("Minute", Date.Now.Minute)
        setting.Add("Second", Date.Now.Second)
        setting.Add("name", "prasna")
        Dim templateName As String
        templateName = setting("colors")
        Dim [set] = cv.getTemplate(templateName)

        ' CByte throws OverflowException for values outside 0 to 255; the three-argument FromArgb
        ' sets alpha to 255.
        Colorsetting.Dcolor1 = Color.FromArgb(CByte([set]("DR")), CByte([set]("DG")), CByte([set]("DB")))
        Colorsetting.Mcolor1 = Color.FromArgb(CByte([set]("MR")), CByte([set]("MG")), CByte([set]("MB")))
        Colorsetting.Kcolor1 = Color.FromArgb(CByte([set]("KR")), CByte([set]("KG")), CByte([set]("KB")))
        Colorsetting.Acolor1 = Color.FromArgb(CByte([set]("AR")), CByte([set]("AG")), CByte([set]("AB")))


        Colorsetting.Dcolor2 = Color.FromArgb(CByte([set]("D2R")), CByte([set]("D2G")), CByte([set]("D2B")))
        Colorsetting.Mcolor2 = Color.FromArgb(CByte([set]("M2R")), CByte([set]("M2G")), CByte([set]("M2B")))
        Colorsetting.Kcolor2 = Color.FromArgb(CByte([set]("K2R")), CByte([set]("K2G")), CByte([set]("K2B")))
        Colorsetting.Acolor2 = Color.FromArgb(CByte([set]("A2R")), CByte([set]("A2G")), CByte([set]("A2B")))

        Colorsetting.L1 = Color.FromArgb(CByte([set]("L1R")), CByte([set]("L1G")), CByte([set]("L1B")))
        Colorsetting.L2 = Color.FromArgb(CByte([set]("L2R")), CByte([set]("L2G")), CByte([set]("L2B")))
        Colorsetting.L3 = Color.FromArgb(CByte([set]("L3R")), CByte([set]("L3G")), CByte([set]("L3B")))
        Colorsetting.L4 = Color.FromArgb(CByte([set]("L4R")), CByte([set]("L4G")), CByte([set]("L4B")))
        Colorsetting.L5 = Color.FromArgb(CByte([set]("L5R")), CByte([set]("L5G")), CByte([set]("L5B")))
        Colorsetting.Exaltion = Color.FromArgb(CByte([set]("UR")), CByte([set]("UG")), CByte([set]("UB")))
        Colorsetting.Fall = Color.FromArgb(CByte([set]("NR")), CByte([set]("NG")), CByte([set]("NB")))
        Colorsetting.Own = Color.FromArgb(CByte([set]("SR")), CByte([set]("SG")), CByte([set]("SB")))
        Colorsetting.Retrograde = Color.FromArgb(CByte([set]("RR")), CByte([set]("RG")), CByte([set]("RB")))
        Colorsetting.Moolatrikona = Color.FromArgb(CByte([set]("MTR")), CByte([set]("MTG")), CByte([set]("MTB")))
    End Sub
    ''' <summary>
    ''' Loads only the color template, keeping the caller's setting; used when settings were
    ''' supplied but colors were never loaded.
    ''' </summary>
    Private Sub setColorSetting()
        Dim cv As New cls_ivariables
        cv.TashtarPath = TashtarPath
        Dim templateName As String
        templateName = setting("colors")
        Dim [set] = cv.getTemplate(templateName)

        Colorsetting.Dcolor1 = Color.FromArgb(CByte([set]("DR")), CByte([set]("DG")), CByte([set]("DB")))
        Colorsetting.Mcolor1 = Color.FromArgb(CByte([set]("MR")), CByte([set]("MG")), CByte([set]("MB")))
        Colorsetting.Kcolor1 = Color.FromArgb(CByte([set]("KR")), CByte([set]("KG")), CByte([set]("KB")))
        Colorsetting.Acolor1 = Color.FromArgb(CByte([set]("AR")), CByte([set]("AG")), CByte([set]("AB")))


        Colorsetting.Dcolor2 = Color.FromArgb(CByte([set]("D2R")), CByte([set]("D2G")), CByte([set]("D2B")))
        Colorsetting.Mcolor2 = Color.FromArgb(CByte([set]("M2R")), CByte([set]("M2G")), CByte([set]("M2B")))
        Colorsetting.Kcolor2 = Color.FromArgb(CByte([set]("K2R")), CByte([set]("K2G")), CByte([set]("K2B")))
        Colorsetting.Acolor2 = Color.FromArgb(CByte([set]("A2R")), CByte([set]("A2G")), CByte([set]("A2B")))

        Colorsetting.L1 = Color.FromArgb(CByte([set]("L1R")), CByte([set]("L1G")), CByte([set]("L1B")))
        Colorsetting.L2 = Color.FromArgb(CByte([set]("L2R")), CByte([set]("L2G")), CByte([set]("L2B")))
        Colorsetting.L3 = Color.FromArgb(CByte([set]("L3R")), CByte([set]("L3G")), CByte([set]("L3B")))
        Colorsetting.L4 = Color.FromArgb(CByte([set]("L4R")), CByte([set]("L4G")), CByte([set]("L4B")))
        Colorsetting.L5 = Color.FromArgb(CByte([set]("L5R")), CByte([set]("L5G")), CByte([set]("L5B")))
        Colorsetting.Exaltion = Color.FromArgb(CByte([set]("UR")), CByte([set]("UG")), CByte([set]("UB")))
        Colorsetting.Fall = Color.FromArgb(CByte([set]("NR")), CByte([set]("NG")), CByte([set]("NB")))
        Colorsetting.Own = Color.FromArgb(CByte([set]("SR")), CByte([set]("SG")), CByte([set]("SB")))
        Colorsetting.Retrograde = Color.FromArgb(CByte([set]("RR")), CByte([set]("RG")), CByte([set]("RB")))
        Colorsetting.Moolatrikona = Color.FromArgb(CByte([set]("MTR")), CByte([set]("MTG")), CByte([set]("MTB")))
    End Sub
End Class
