' The rules of GaltaRio that sign-in and every data call rest on.
<TestFixture>
Public Class GaltaRioRulesTests

    ''' <summary>
    ''' Only -100 and -103 are pinned to exact Portuguese texts. -101, -102 and -105 just need some
    ''' text. An unknown code such as 5 gives an empty string rather than an exception.
    ''' </summary>
    <Test>
    Public Sub ProcessLoginErrorGivesTheTextOfEachKnownCode()
        Assert.AreEqual("O username não pode ser vazio.", GaltaRio.BelroZoFunctions.ProcessLoginError(-100))
        Assert.AreEqual("Dados de acesso inválidos.", GaltaRio.BelroZoFunctions.ProcessLoginError(-103))
        For Each code In {-101, -102, -105}
            Assert.IsNotEmpty(GaltaRio.BelroZoFunctions.ProcessLoginError(code))
        Next
        Assert.IsEmpty(GaltaRio.BelroZoFunctions.ProcessLoginError(5))
    End Sub

    ''' <summary>
    ''' An empty DataSet fails even with False, so the flag lifts only the row requirement, never
    ''' the need for a table. Nothing fails too.
    ''' </summary>
    <Test>
    Public Sub DsValidNeedsATableAndRowsUnlessToldOtherwise()
        Dim ds As New DataSet
        Assert.IsFalse(GaltaRio.BelroZoFunctions.DsValid(Nothing))
        Assert.IsFalse(GaltaRio.BelroZoFunctions.DsValid(ds, False))
        Dim dt = ds.Tables.Add()
        dt.Columns.Add("Name")
        Assert.IsFalse(GaltaRio.BelroZoFunctions.DsValid(ds))
        Assert.IsTrue(GaltaRio.BelroZoFunctions.DsValid(ds, False))
        dt.Rows.Add("x")
        Assert.IsTrue(GaltaRio.BelroZoFunctions.DsValid(ds))
    End Sub

    ''' <summary>
    ''' Reads each instance property declared on the library's settings class itself, skipping
    ''' inherited and static ones, so any setting whose getter throws fails under its own name.
    ''' </summary>
    <Test>
    Public Sub EverySettingOfTheLibraryIsRegistered()
        Dim settings = GetType(GaltaRio.Context).Assembly.GetType("GaltaRio.My.MySettings").GetProperty("Default").GetValue(Nothing)
        For Each p In settings.GetType().GetProperties().Where(Function(x) Not x.GetGetMethod().IsStatic AndAlso x.DeclaringType Is settings.GetType())
            Assert.DoesNotThrow(Sub() p.GetValue(settings), p.Name)
        Next
    End Sub

    ''' <summary>
    ''' Same rule for a single table: False accepts zero rows, and Nothing fails either way.
    ''' </summary>
    <Test>
    Public Sub DtValidNeedsRowsUnlessToldOtherwise()
        Dim dt As New DataTable
        dt.Columns.Add("Name")
        Assert.IsFalse(GaltaRio.BelroZoFunctions.DtValid(Nothing, False))
        Assert.IsFalse(GaltaRio.BelroZoFunctions.DtValid(dt))
        Assert.IsTrue(GaltaRio.BelroZoFunctions.DtValid(dt, False))
        dt.Rows.Add("x")
        Assert.IsTrue(GaltaRio.BelroZoFunctions.DtValid(dt))
    End Sub

End Class
