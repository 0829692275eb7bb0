''' <summary>
''' The database file's first run, a new company, the choice of a company and the upgrade of an
''' older company's tables.
''' </summary>
Public Class ImoneTests
    <Fact>
    Public Sub PirmasPaleidimasSukuriaImoniuLentele()
        NaujaDuomenuBaze()
        Dim imone As New Imone
        ' A fresh database has no Imones table; creating it returns True, and with no company the
        ' list is Nothing rather than an empty collection.
        Assert.False(imone.arEgzistuojaImoniuLentele())
        Assert.True(imone.sukurtiImoniuLentele())
        Assert.True(imone.arEgzistuojaImoniuLentele())
        Assert.Null(imone.gautiImoniuSarasa())
    End Sub

    <Fact>
    Public Sub NaujaImoneIrasomaSuTrimisLentelemis()
        NaujaDuomenuBaze()
        Dim imone As New Imone
        imone.sukurtiImoniuLentele()
        ' Each company gets three tables named by its code, as Gavejai_111, Fakturos_111 and
        ' FakturuDetalizacija_111.
        SukurtiImone("111", "UAB Naujoji", "LT111")
        Assert.Equal("UAB Naujoji", Uzklausa("SELECT pavadinimas FROM Imones WHERE kodas='111'"))
        Assert.True(ArYraLentele("Gavejai_111"))
        Assert.True(ArYraLentele("Fakturos_111"))
        Assert.True(ArYraLentele("FakturuDetalizacija_111"))
        ' Single also proves the list holds exactly one item, whose Value is the company name.
        Assert.Equal("UAB Naujoji", imone.gautiImoniuSarasa().Single().Value)
    End Sub

    <Fact>
    Public Sub PasirinktaImoneUzpildoEinamaImone()
        NaujaDuomenuBaze()
        Dim imone As New Imone
        imone.sukurtiImoniuLentele()
        SukurtiImone("222", "Jonas, be PVM", "")
        SukurtiImone("333", "UAB PVM", "LT333")

        ' In these two cases the VAT payer flag follows the VAT code: empty for 222 gives False,
        ' LT333 gives True.
        PasirinktiImone("222")
        Assert.Equal("Jonas, be PVM", EinamaImone.pavadinimas)
        Assert.Equal("Fakturos_222", EinamaImone.fakturuLentele)
        Assert.False(EinamaImone.arPvmMoketojas)

        PasirinktiImone("333")
        ' Choosing another company overwrites the fields set for the first one.
        Assert.Equal("333", EinamaImone.imonesKodas)
        Assert.Equal("Gavejai_333", EinamaImone.gavejuLentele)
        Assert.Equal("FakturuDetalizacija_333", EinamaImone.fakturuDetalizacijuLentele)
        Assert.Equal("LT333", EinamaImone.pvmKodas)
        ' The natural-person flag stays text, here 0.
        Assert.Equal("0", EinamaImone.arFizinisAsmuo)
        Assert.Equal("Jonas Jonaitis", EinamaImone.pasirasantysis)
        Assert.True(EinamaImone.arPvmMoketojas)
    End Sub

    <Fact>
    Public Sub SenosLentelesPapildomosTrukstamaisLaukeliais()
        NaujaDuomenuBaze()
        ' The names are set by hand, since AlterTable reads the tables from EinamaImone and no
        ' company was chosen.
        EinamaImone.gavejuLentele = "Gavejai_9"
        EinamaImone.fakturuLentele = "Fakturos_9"
        EinamaImone.fakturuDetalizacijuLentele = "FakturuDetalizacija_9"
        ' Older layouts: the invoice table lacks tikslumas, arisankstine and aratvirkstinispvm,
        ' and the detail table lacks tikslumas.
        Vykdyti("CREATE TABLE Fakturos_9 (serija TEXT NOT NULL, numeris TEXT NOT NULL, pirkejas TEXT NOT NULL, saskaitosdata TEXT NOT NULL, apmokejimodata TEXT, arapmoketa INTEGER, pastaba TEXT, sumabepvm INTEGER, pvm INTEGER, sumasupvm INTEGER, arkreditine INTEGER, valiuta TEXT, arpvmsf INTEGER, pvmprocentas INTEGER, nuolaidafakturai INTEGER, arnuolaidaprocentine INTEGER, PRIMARY KEY (serija, numeris))")
        Vykdyti("CREATE TABLE FakturuDetalizacija_9 (serija TEXT NOT NULL, numeris TEXT NOT NULL, eilutesnumeris INTEGER NOT NULL, pavadinimas TEXT NOT NULL, matavimovnt TEXT, kaina TEXT NOT NULL, nuolaidaeilutei INTEGER, kiekis INTEGER, arnuolaidaprocentine INTEGER, PRIMARY KEY (serija, numeris, eilutesnumeris))")
        Vykdyti("INSERT INTO Fakturos_9 VALUES ('A', '1', 'X', '2016-01-05', '2016-01-20', 0, '', 10000, 2100, 12100, 0, 'EUR', 1, 2100, 0, 0)")
        Vykdyti("INSERT INTO FakturuDetalizacija_9 VALUES ('A', '1', 1, 'Senoji', 'vnt', 5000, 0, 200, 0)")

        Assert.False(AlterTable.patikrintiLaukeliTikslumas())
        Assert.False(AlterTable.patikrintiLaukeliArIsankstine())
        Assert.False(AlterTable.patikrintiLaukeliArAtvirkstinisPvm())
        Assert.True(AlterTable.pridetiLaukeliTikslumas())
        Assert.True(AlterTable.pridetiLaukeliArIsankstine())
        Assert.True(AlterTable.pridetiLaukeliArAtvirkstinisPvm())
        Assert.True(AlterTable.patikrintiLaukeliTikslumas())
        Assert.True(AlterTable.patikrintiLaukeliArIsankstine())
        Assert.True(AlterTable.patikrintiLaukeliArAtvirkstinisPvm())

        Dim faktura As New Faktura
        Dim reiksmes As Object() = faktura.gautiFakturaPagalSerijaIrNumeri("A", "1")
        ' Positions 16 to 18 hold 2, 0 and 0, the defaults the three adds gave the existing row.
        Assert.Equal("2", reiksmes(16).ToString())
        Assert.Equal("0", reiksmes(17).ToString())
        Assert.Equal("0", reiksmes(18).ToString())
        Dim eilutes As DataTable = faktura.gautiFakturosDetalizacijaPagalSerijaIrNumeri("A", "1").Tables(0)
        ' The stored 5000 and 200 come back as 50 and 2, scaled down by 100 as at precision 2.
        Assert.Equal(50.0, CDbl(eilutes.Rows(0)(2)))
        Assert.Equal(2.0, CDbl(eilutes.Rows(0)(3)))
    End Sub
End Class
