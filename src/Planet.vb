''' <summary>
''' Holds one body's values as plain settable properties with no logic of their own; ID declares no
''' type, so it is an Object.
''' </summary>
Public Class Planet

    Public Property rising As System.Array

    Public Property Name As String

    Public Property direction As String

    Public Property Longitude As Double

    Public Property Speed As Double

    Public Property ID

    Public Property distance As Double

    Public Property latitude As String

    Public Property rectangle As Double

    Public Property declination As Double

End Class
