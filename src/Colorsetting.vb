''' <summary>
''' Holds chart display colours. Fields that are never assigned stay Color.Empty, the default
''' System.Drawing.Color value.
''' </summary>
Public Class Colorsetting
    ''' <summary>
    ''' The class has no constructor or logic, so callers assign these public fields directly after
    ''' creating an instance, and nothing here links any field to another or to a use.
    ''' </summary>
    Public Dcolor1 As System.Drawing.Color
    Public Dcolor2 As System.Drawing.Color
    Public Mcolor1 As System.Drawing.Color
    Public Mcolor2 As System.Drawing.Color
    Public Acolor1 As System.Drawing.Color
    Public Acolor2 As System.Drawing.Color
    Public Kcolor1 As System.Drawing.Color
    Public Kcolor2 As System.Drawing.Color
    Public L1 As System.Drawing.Color
    Public L2 As System.Drawing.Color
    Public L3 As System.Drawing.Color
    Public L4 As System.Drawing.Color
    Public L5 As System.Drawing.Color

    ''' <summary>
    ''' This second group is also set only by outside code, like the numbered colours above.
    ''' </summary>
    Public Exaltion As System.Drawing.Color
    Public Fall As System.Drawing.Color
    Public Own As System.Drawing.Color
    Public Moolatrikona As System.Drawing.Color
    Public Retrograde As System.Drawing.Color
    Public Fatal As System.Drawing.Color

End Class
