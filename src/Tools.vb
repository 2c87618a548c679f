''' <summary>
''' Formats angles and hours as text, maps longitudes onto 30-degree signs, and turns Julian day
''' numbers into dates through swe_revjul_d from swedll32.dll. JD_to_Greg returns that call's year,
''' month, day and fractional hour. JD_to_Persian splits the hour into minutes and seconds and
''' passes everything to MyPd. It then returns the resulting object's year, month and day together
''' with the unchanged hour. signdeg depends on FindSign.
''' </summary>
Public Class Tools
#Region "Swiss Dll Call"

    ''' <summary>
    ''' The date parts and hour come back through the ByRef arguments; both callers ignore the
    ''' Integer return value.
    ''' </summary>
    Private Declare Function swe_revjul_d Lib "swedll32.dll" Alias "_swe_revjul_d@24" (ByRef tjd As [Double], ByVal gregflg As Integer, ByRef Year As Integer, ByRef Month As Integer, ByRef Day As Integer, ByRef hour As Double) As Integer

#End Region

    Function Todeg2(ByVal X As [Double]) As String
        Dim xx As Object, m
        ' Only the whole degrees carry the sign; minutes come from the fraction of the absolute
        ' value, so -12.5 gives "-12:30".
        ' Whole minutes, cut off; the rounding only clears floating-point error, so 10.1 gives "10:06".
        xx = Int(Math.Round(Math.Abs(X) * 60, 6))
        m = xx Mod 60
        Dim tmpdeg As String
        tmpdeg = Format(Math.Sign(X) * Int(xx / 60)) & ":" & Format(m, "00")


        Return tmpdeg
    End Function

    Function ToHour(ByVal X As [Double]) As String
        Dim xx As Object, m, s
        ' Whole seconds, rounded, so a rounding carries: 1.99999 gives "2:00:00".
        xx = Math.Round(Math.Abs(X) * 3600, MidpointRounding.AwayFromZero)
        m = Int(xx / 60) Mod 60
        s = xx Mod 60

        Dim tmpHour As String
        tmpHour = Format(Math.Sign(X) * Int(xx / 3600)) & ":" & Format(m, "00") & ":" & Format(s, "00")

        Return tmpHour
    End Function
    Function FindSign(ByVal degree)

        Dim ss
        ' Int floors, so 0 up to under 30 gives 1 and 359 gives 12; no wrap is done here, so 360
        ' gives 13 and -1 gives 0.
        ss = Int(degree / 30) + 1
        Return ss


    End Function
    Function signdeg(ByVal longtude As Double)

        Dim sdd
        ' Degrees inside the sign: 45.5 falls in sign 2, so 45.5 - 30 = 15.5.
        sdd = longtude - ((FindSign(longtude) - 1) * 30)
        Return sdd

    End Function
    Function Outdeg3(ByVal X As [Double]) As String
        Dim xx As Object, m, s
        ' Whole seconds, cut off, with seconds left unpadded: 10.5125 gives 37845 seconds, so
        ' "10°30'45''".
        xx = Int(Math.Round(Math.Abs(X) * 3600, 6))
        m = Int(xx / 60) Mod 60
        s = xx Mod 60
        Dim tmpdeg As String
        tmpdeg = Format(Math.Sign(X) * Int(xx / 3600)) & "°" & Format(m, "00") & "'" & s.ToString & "''"

        Return tmpdeg
    End Function
    Public Function MyPd(ByVal Gyear As Integer, ByVal Gmonth As Integer, ByVal Gday As Integer, ByVal Ghour As Integer, ByVal Gmin As Integer, ByVal Gsec As Integer)

        Dim x As New myPD(Gyear, Gmonth, Gday, Ghour, Gmin, Gsec)
        Return x

    End Function
    Public Function JD_to_Greg(ByVal julday As Double)

        Dim gregflg As Integer
        Dim julTime As Double
        ' 1 asks for a Gregorian-calendar date.
        gregflg = 1
        Dim iday As Double
        Dim imon As Double
        Dim iyear As Double
        swe_revjul_d(julday, gregflg, iyear, imon, iday, julTime)

        Dim arrvar(3) As Double
        arrvar(0) = iyear
        arrvar(1) = imon
        arrvar(2) = iday
        arrvar(3) = julTime
        Return arrvar
    End Function
    Public Function JD_to_Persian(ByVal julday As Double)

        Dim gregflg As Integer
        Dim julTime As Double
        gregflg = 1
        Dim iday As Double
        Dim imon As Double
        Dim iyear As Double
        swe_revjul_d(julday, gregflg, iyear, imon, iday, julTime)

        Dim min As Double
        Dim sec As Double

        ' Splits the fractional hour: 13.75 gives minute 45 and second 0, each cut off by Int.
        min = (julTime - Int(julTime)) * 60
        sec = (min - Int(min)) * 60
        Dim mypd1 = MyPd(iyear, imon, iday, Int(julTime), Int(min), Int(sec))

        Dim arrvar(3) As Object
        arrvar(0) = mypd1.year
        arrvar(1) = mypd1.month
        arrvar(2) = mypd1.day
        ' The hour is the one from swe_revjul_d, not a value read from mypd1.
        arrvar(3) = julTime
        Return arrvar
    End Function
    Public Function setsign(ByVal sign As Integer)


        ' Wraps to 1 through 12: 13 gives "1", and 0 and 24 give "12"; VB Mod keeps the sign, so
        ' -1 stays "-1".
        sign = sign Mod 12
        If sign = 0 Then sign = 12



        Return sign.ToString


    End Function



End Class
