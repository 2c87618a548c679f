''' <summary>
''' Computes, once in the constructor, the Julian day, weekday name and Persian year, month and day
''' of a Gregorian moment and stores them in public fields. The weekday is derived from the Julian
''' day that computechart.GREG_TO_JD returns, and the Persian date comes from PersianCalendar
''' applied to a shifted year.
''' </summary>
Public Class myPD
    Public year
    Public month
    Public day
    Public Min
    Public Hour
    Public Sec
    Public JD
    Public DayOfWeek

    Sub New(ByVal Gyear As Integer, ByVal Gmonth As Integer, ByVal Gday As Integer, ByVal Ghour As Integer, ByVal Gmin As Integer, ByVal Gsec As Integer)
        Dim comchart As New computechart
        Dim Gtime As Double = CDbl(Ghour) + (CDbl(Gmin) / 60) + (CDbl(Gsec) / 3600)
        JD = comchart.GREG_TO_JD(Gyear, Gmonth, Gday, Gtime)

        ' Adding 0.5 moves the day boundary from noon to midnight, and remainder 0 means Monday: a
        ' JD of 2451545.0 gives 2451545 Mod 7 = 5, which is Saturday.
        If Int(JD + 0.5) Mod 7 = 0 Then DayOfWeek = "Monday"
        If Int(JD + 0.5) Mod 7 = 1 Then DayOfWeek = "Tuesday"
        If Int(JD + 0.5) Mod 7 = 2 Then DayOfWeek = "Wednesday"
        If Int(JD + 0.5) Mod 7 = 3 Then DayOfWeek = "Thursday"
        If Int(JD + 0.5) Mod 7 = 4 Then DayOfWeek = "Friday"
        If Int(JD + 0.5) Mod 7 = 5 Then DayOfWeek = "Saturday"
        If Int(JD + 0.5) Mod 7 = 6 Then DayOfWeek = "Sunday"

        If Gyear <= 0 Then Gyear -= 1
        Dim store As New DateTime(System.Math.Abs(Gyear), Gmonth, Gday, Ghour, Gmin, Gsec)

        '____________________get Persian Calendar___________________________
        Dim j, year2 As Integer
        Dim myDate As DateTime
        Dim persianCalendar As New System.Globalization.PersianCalendar
        year2 = Gyear
        ' Raises the year in steps of 660, then 33 at a time until its leap status matches the
        ' real year's, so that a date such as 29 February can still be built.
        While 700 >= year2
            year2 = year2 + 660
        End While
        While DateTime.IsLeapYear(year2) <> DateTime.IsLeapYear(System.Math.Abs(Gyear))
            year2 = year2 + 33
        End While
        myDate = New DateTime(year2, Gmonth, Gday)
        ' j is the gap between the Persian and Gregorian years; 25 March 2024 gives 1403 − 2024 =
        ' −621, so the year becomes 1403, and the step below skips year zero.
        j = persianCalendar.GetYear(myDate) - year2
        Me.year = Gyear - System.Math.Abs(j)
        If Me.year <= 0 Then
            Me.year = Me.year - 1
        End If
        Me.month = persianCalendar.GetMonth(myDate)
        Me.day = persianCalendar.GetDayOfMonth(myDate)
        '____________________end Persian Calendar___________________________


        Hour = Ghour
        Min = Gmin
        Sec = Gsec

    End Sub
End Class
