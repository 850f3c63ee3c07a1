Imports TORDENOR

''' <summary>The rules in modMain that the program rests on.</summary>
Public Class ModMainTests
    <Fact>
    Public Sub PrepareEAdtALL_BuildsAllFourTables()
        ' PrepareEAdtALL fills the shared tables that the following assertions read, so it has to
        ' run first; its return value is pinned at 15.
        Assert.Equal(15, PrepareEAdtALL())
        ' Comparing arrays checks the order of the rows as well as which IDs exist.
        Assert.Equal({1, 53, 54}, EA_dtVerfahren.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID"))).ToArray())
        Assert.Equal(0, CInt(EA_dtProdukte.Rows(0)("ID")))
        ' Indexing (0) throws when no row has ID 5413, so a missing service fails the test here
        ' rather than at the assertion.
        Assert.Equal("Frankatur DDX (Frei Haus inkl. Zollabfertigung, exkl. Zölle und Steuern)", EA_dtServices.Select("ID = 5413")(0)("Service"))
        Assert.Equal(6, EA_dtServices.Select("Kategorie = 'INTERNATIONAL'").Length)
        Assert.Equal("Paket", EA_dtKolliträger.Select("ID = 0")(0)("Kolliträger"))
    End Sub

    <Fact>
    Public Sub NullConversions_GiveDefaultsForNothingDBNullAndBadValues()
        Assert.Equal("", NINS(Nothing))
        Assert.Equal("", NINS(DBNull.Value))
        Assert.Equal("12", NINS(12))
        Assert.Equal(0, NINI(Nothing))
        Assert.Equal(0, NINI(DBNull.Value))
        Assert.Equal(0, NINI("abc"))
        Assert.Equal(2, NINI(2.5))
        Assert.Equal(0.0, NIND(DBNull.Value))
        Assert.Equal(0.0, NIND("x"))
        Assert.Equal(New Date(1980, 1, 1), NINT(Nothing))
        Assert.Equal(New Date(1980, 1, 1), NINT(DBNull.Value))
        ' Missing values and unreadable text get different dates: Nothing and DBNull give 1
        ' January 1980, while text that is no date gives Date.MinValue.
        Assert.Equal(Date.MinValue, NINT("kein Datum"))
    End Sub

    <Fact>
    Public Sub GetGeheimcode_EmitsDigitsFourTwoOneThree()
        ' For 5 March 2024 the sum is 105 + 216 + 1750 = 2071, which gives "1027". The sum always
        ' lies between 1003 and 5890, so v always has four digits.
        Dim v As String = (Now.Day * 21 + Now.Month * 72 + (Now.Year Mod 100 + 26) * 35).ToString
        Assert.Equal(v(3) & v(1) & v(0) & v(2), GetGeheimcode())
    End Sub

    <Fact>
    Public Sub IniWriteThenIniRead_GivesTheValueBackWhole()
        Dim ini As String = Path.Combine(Path.GetTempPath(), "tordenor-test.ini")
        File.Delete(ini)
        IniWrite("DHL", "Abrechnungsnummer_National", "99", ini)
        IniWrite("Allgemein", "SQL", "0", ini)
        IniWrite("DHL", "Abrechnungsnummer_National", "11 22", ini)
        Assert.Equal("11 22", IniRead("DHL", "Abrechnungsnummer_National", "", ini))
        Assert.Equal("0", IniRead("Allgemein", "SQL", "1", ini))
        Assert.Equal("vorgabe", IniRead("DHL", "Fehlt", "vorgabe", ini))
        ' Writing the same key twice must replace its line, not add a second one.
        Assert.Equal(1, File.ReadAllLines(ini).Count(Function(l) l.StartsWith("Abrechnungsnummer_National")))
    End Sub
End Class
