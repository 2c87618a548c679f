Imports System.IO
Imports System.Reflection

Public Class Mmdl

    ''' <summary>
    ''' Shared by every caller, and Connstr checks it first; while it is empty, Connstr derives the
    ''' folder from the running assembly's location.
    ''' </summary>
    Public Shared TashtarPath As String = ""

    ''' <summary>
    ''' Code 1603 becomes 1705, and codes 1610 and 1609 become 1740. Each swap keeps the length, so
    ''' the loop bound stays valid. Nothing matches Case "" and is returned unchanged.
    ''' </summary>
    Public Shared Function FixString(ByVal InStr As String) As String
        Dim i As Integer
        Dim TempStr As String

        TempStr = InStr

        Select Case TempStr
            Case ""

            Case Else

                ' Each replacement is written back into TempStr at the same index, so later
                ' positions keep their places.
                For i = 0 To TempStr.Length - 1
                    If AscW(TempStr.Substring(i, 1)) = 1603 Then

                        If i + 1 > TempStr.Length Then
                            TempStr = TempStr.Substring(0, i) & ChrW(1705)
                        Else
                            ' For "a" & ChrW(1603) & "b" at i = 1, this joins "a", ChrW(1705) and
                            ' the single character after i, giving "a" & ChrW(1705) & "b".
                            TempStr = TempStr.Substring(0, i) & ChrW(1705) & TempStr.Substring(i + 1, TempStr.Length - (i + 1))
                        End If
                    ElseIf AscW(TempStr.Substring(i, 1)) = 1610 Or _
                           AscW(TempStr.Substring(i, 1)) = 1609 Then

                        If i + 1 > TempStr.Length Then
                            TempStr = TempStr.Substring(0, i) & ChrW(1740)
                        Else
                            TempStr = TempStr.Substring(0, i) & ChrW(1740) & TempStr.Substring(i + 1, TempStr.Length - (i + 1))
                        End If
                    End If

                Next

        End Select

        FixString = TempStr
    End Function

    Public Shared Function Connstr() As String
        Dim TempPath As String
        If TashtarPath <> "" Then
            TempPath = TashtarPath
        ElseIf Assembly.GetExecutingAssembly.Location.ToLower.LastIndexOf("native") > 0 AndAlso Directory.Exists(Assembly.GetExecutingAssembly.Location.Substring(0, Assembly.GetExecutingAssembly.Location.ToLower.LastIndexOf("native") - 1)) Then
            TempPath = Assembly.GetExecutingAssembly.Location.Substring(0, Assembly.GetExecutingAssembly.Location.ToLower.LastIndexOf("native") - 1)
        End If

        If File.Exists(TempPath & "\Database\settings.mdb") Then
            Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempPath & "\Database\settings.mdb;Persist Security Info=False;"
        Else
            ' This fallback checks no file, so it returns a path under TashtarPath even when that
            ' file is absent.
            Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TashtarPath & "\Database\settings.mdb;Persist Security Info=False;"
        End If

    End Function
End Class
