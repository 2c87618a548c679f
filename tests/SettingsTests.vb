Imports System.IO

''' <summary>
''' The settings database through cls_ivariables, dboperation and native, each test on its own copy
''' of the built Database\settings.mdb in a temporary folder named through TashtarPath.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(folder, "Database"))
        Dim built = Path.Combine(Path.GetDirectoryName(GetType(cls_ivariables).Assembly.Location), "Database", "settings.mdb")
        File.Copy(built, Path.Combine(folder, "Database", "settings.mdb"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    Private Function Variables() As cls_ivariables
        Return New cls_ivariables With {.TashtarPath = folder}
    End Function

    ''' <summary>
    ''' A dboperation on the copy, holding sql and its parameters given as name, value, name, value.
    ''' </summary>
    Private Function Db(ByVal sql As String, ByVal ParamArray parameters As String()) As dboperation
        Dim operation As New dboperation(folder)
        operation.objcmd.CommandText = sql
        For i = 0 To parameters.Length - 1 Step 2
            operation.objcmd.Parameters.AddWithValue(parameters(i), parameters(i + 1))
        Next
        Return operation
    End Function

    <Fact>
    Public Sub SettingIsAddedReadUpdatedAndDeleted()
        Dim cv = Variables()
        Assert.Equal("1", cv.AddVariable("size", "10", "test"))
        Assert.Equal("10", cv.getVariable("size", "test")("size"))
        cv.updateVariable("size", "12", "test")
        Assert.Equal("12", cv.getVariable("size", "")("size"))
        Assert.True(cv.deleteVariableby("size", "test"))
        Assert.Empty(cv.getVariable("size", ""))

        cv.AddVariable("size", "14", "test")
        Dim id = Db("SELECT Id FROM setting WHERE variable=@variable", "@variable", "size").ExecuteQuery()
        Assert.Equal("True", cv.deleteVariablebyId(id))
        Assert.Empty(cv.getVariable("size", ""))
    End Sub

    <Fact>
    Public Sub ArabicLettersAreStoredAsPersian()
        Dim cv = Variables()
        ' Arabic kaf (1603) and yeh (1610) become Persian keheh (1705) and yeh (1740).
        cv.AddVariable(ChrW(1603) & ChrW(1610), "1", "test")
        Assert.Equal({ChrW(1705) & ChrW(1740)}, cv.getVariable(ChrW(1603) & ChrW(1610), "test").Keys)
    End Sub

    <Fact>
    Public Sub TemplateHoldsEveryColourAsRedGreenBlue()
        Dim template = Variables().getTemplate("default")
        Assert.Equal(54, template.Count)
        Assert.All(template.Values, Sub(value) Assert.InRange(CInt(value), 0, 255))
    End Sub

    <Fact>
    Public Sub QueriesFillDataSetsAndChangeRows()
        Db("UPDATE setting SET variableValue=@value WHERE variable=@variable", "@value", "K", "@variable", "house").ExecuteNoneQuery()
        Dim query = Db("SELECT variable, variableValue FROM setting WHERE variableValue=@value", "@value", "K")
        Assert.Equal("house", query.ExecuteQuery())
        Dim table = query.filldata().Tables(0)
        Assert.Equal(1, table.Rows.Count)
        Assert.Equal("K", table.Rows(0)("variableValue"))
    End Sub

    <Fact>
    Public Sub ChartOfThePresentMomentComesFromTheStoredDefaults()
        For Each setting In {Nothing, New Dictionary(Of String, String) From {{"mode", ""}}}
            Dim chart As New Native.native With {.TashtarPath = folder, .setting = setting}
            chart.calculate()
            Assert.Equal("prasna", chart.name)
            Assert.Equal(Date.Now.Year, chart.year)
            Assert.Equal(1, chart.ayanamsa_type)
            Assert.Equal(Color.FromArgb(230, 120, 90), chart.Colorsetting.Dcolor1)
        Next
    End Sub

    <Fact>
    Public Sub PrintInColourTakesTheTemplateOfTheNamedDatabase()
        Db("UPDATE template SET variableValue=@value WHERE variable=@variable", "@value", "7", "@variable", "L1R").ExecuteNoneQuery()
        Dim chart As New Native.native With {.TashtarPath = folder, .setting = Variables().getVariable("", "")}
        For Each pair In {"Year=2000", "Month=1", "Day=1", "Hour=12", "Minute=0", "Second=0", "name=test"}
            chart.setting.Add(pair.Split("="c)(0), pair.Split("="c)(1))
        Next
        chart.calculate()
        Assert.Equal(Color.FromArgb(7, 0, 0), chart.Colorsetting.L1)
    End Sub

    <Fact>
    Public Sub MissingTableOrDatabaseIsAnError()
        Db("DROP TABLE setting").ExecuteNoneQuery()
        Dim cv = Variables()
        Assert.Equal("-1", cv.AddVariable("size", "10", "test"))
        Assert.NotEmpty(cv.m_Error)
        Assert.ThrowsAny(Of Exception)(Function() cv.getVariable("", ""))

        Directory.CreateDirectory(Path.Combine(folder, "none", "Database"))
        Dim missing As New cls_ivariables With {.TashtarPath = Path.Combine(folder, "none")}
        Assert.Equal("-1", missing.AddVariable("size", "10", "test"))
        Assert.ThrowsAny(Of Exception)(Function() missing.getTemplate("default"))
        Assert.False(File.Exists(Path.Combine(folder, "none", "Database", "settings.mdb")))
    End Sub

    <Fact>
    Public Sub ConnectionStringStillComesWhenTheLibraryHasNoPath()
        Dim copy = Reflection.Assembly.Load(File.ReadAllBytes(GetType(Mmdl).Assembly.Location))
        Dim connstr = copy.GetType("Native.Mmdl").GetMethod("Connstr").Invoke(Nothing, Nothing)
        Assert.Contains("Data Source=\Database\settings.mdb;", connstr)
    End Sub
End Class
