''' <summary>
''' Drives recipient records through Gavejas on the chosen company's recipient table: a first insert
''' succeeds and a repeat with the same code is refused, an update changes the stored fields, a
''' lookup by code returns them by position, and a delete leaves an empty name. A recipient who
''' already has an invoice cannot be deleted. A text file in place of the database makes the Gavejai
''' list show its read error without raising an unhandled thread exception.
''' </summary>
Public Class GavejasTests
    <Fact>
    Public Sub GavejasIrasomasAtnaujinamasIrTrinamas()
        ImoneSuGaveju("555", "LT555")
        Dim naujas As New Gavejas("Vardenis Pavardenis", "39001010000", "", "Klaipėda", "", "", "", "", "", True, "", "", "Paslaugų gavėjas")
        Assert.True(naujas.iterptiIDB())
        Assert.False(naujas.iterptiIDB())

        Dim pakeistas As New Gavejas("Vardenis Pavardenis", "39001010000", "", "Šiauliai", "", "", "", "", "", True, "", "", "Paslaugų gavėjas")
        Assert.True(pakeistas.atnaujinti())
        Dim info As Object() = New Gavejas().gautiGavejaPagalKoda("39001010000")
        Assert.Equal("Šiauliai", info(3).ToString())
        ' The boolean True passed tenth comes back as the text 1.
        Assert.Equal("1", info(9).ToString())
        Assert.Equal("Paslaugų gavėjas", info(12).ToString())

        Assert.True(New Gavejas().trintiPagalKoda("39001010000"))
        Assert.Equal("", New Gavejas().gautiPavadinimaPagalKoda("39001010000"))
        Assert.Equal("UAB Pirkėjas", New Gavejas().gautiPavadinimaPagalKoda("300000001"))

        ' A file that is no database: the list says so, and the form opens without an error.
        File.WriteAllText(NaujaDuomenuBaze(), "ne duomenų bazė")
        Dim sarasas As New Gavejai
        Dim klaidos As New List(Of Exception)
        Dim gaudyti As Threading.ThreadExceptionEventHandler = Sub(s, e) klaidos.Add(e.Exception)
        AddHandler Application.ThreadException, gaudyti
        Assert.Equal({"Klaida skaitant iš gavėjų lentelės!"}, UzdarantPranesimus(Sub() sarasas.Show()).ToArray())
        RemoveHandler Application.ThreadException, gaudyti
        sarasas.Dispose()
        Assert.Empty(klaidos)
    End Sub

    <Fact>
    Public Sub GavejoSuFakturaNegalimaIstrinti()
        ImoneSuGaveju("556", "LT556")
        ' Fakturos_556 is the invoice table of company 556, named by its code.
        Vykdyti("INSERT INTO Fakturos_556 (serija, numeris, pirkejas, saskaitosdata) VALUES ('AB', '1', '300000001', '2026-12-15')")
        Assert.False(New Gavejas().trintiPagalKoda("300000001"))
        Assert.Equal("UAB Pirkėjas", New Gavejas().gautiPavadinimaPagalKoda("300000001"))
    End Sub
End Class
