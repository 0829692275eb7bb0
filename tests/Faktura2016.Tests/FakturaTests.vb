''' <summary>
''' Invoices as Fakturos makes them: saved from the form's grid, edited, marked paid, deleted, and
''' printed to PDF with the totals' rules.
''' </summary>
Public Class FakturaTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own empty folder under the
    ''' temp path, named by a fresh Guid in 32 hex digits.
    ''' </summary>
    Private ReadOnly katalogas As String = Path.Combine(Path.GetTempPath(), "pdf-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(katalogas)
    End Sub

    ''' <summary>
    ''' Fills a new invoice in Fakturos for the recipient 300000001 and saves it. A row is name,
    ''' unit, price, quantity and, with line discounts, the discount. pranesimai are the message
    ''' boxes that the save is expected to show.
    ''' </summary>
    Private Function IrasytiFaktura(numeris As String, eilutes As String()(), Optional nuolaida As Integer = 0,
                                    Optional procentine As Boolean = False, Optional fakturosNuolaida As String = "0",
                                    Optional kreditine As Boolean = False, Optional atvirkstinis As Boolean = False,
                                    Optional pranesimai As String() = Nothing) As Fakturos
        Dim forma As New Fakturos
        ' Show raises the form's Load event, so whatever Load prepares is done before
        ' kurtiNaujaFaktura runs and before the fields below are filled.
        forma.Show()
        forma.kurtiNaujaFaktura()
        forma.txtFakturosSerija.Text = "AB"
        forma.txtFakturosNumeris.Text = numeris
        forma.txtGKodas.Text = "300000001"
        forma.txtGPavadinimas.Text = "UAB Pirkėjas"
        ' The tests pass index 1 with five-value rows for per-line discounts and index 2 with an
        ' invoice-wide size; index 0 is the default.
        forma.cmbNuolaida.SelectedIndex = nuolaida
        forma.checkProcentineNuolaida.Checked = procentine
        If nuolaida = 2 Then forma.txtNuolaidosDydis.Text = fakturosNuolaida
        forma.checkKreditine.Checked = kreditine
        forma.checkAtvirkstinisPVM.Checked = atvirkstinis
        For Each eilute In eilutes
            If eilute.Length > 4 Then
                ' The discount goes to cell 5 and cell 4 is left Nothing for the form to fill;
                ' four-value rows leave both unset, so the line has no discount.
                forma.DataGridView2.Rows.Add(eilute(0), eilute(1), eilute(2), eilute(3), Nothing, eilute(4))
            Else
                forma.DataGridView2.Rows.Add(eilute(0), eilute(1), eilute(2), eilute(3))
            End If
        Next
        ' If turns a missing list into an empty array, so by default the save must show no message
        ' box at all; the texts are compared in order.
        Assert.Equal(If(pranesimai, {}), UzdarantPranesimus(Sub() forma.gautiFakturosDuomenisIsFormos()).ToArray())
        Return forma
    End Function

    ''' <summary>
    ''' Opens the saved invoice for viewing and presses "Generuoti PDF"; returns the PDF's text.
    ''' </summary>
    Private Function Spausdinti(forma As Fakturos, numeris As String) As String
        ' Pointing the save folder at this test's folder makes the file name predictable: series
        ' plus number, as AB002.pdf for invoice 002.
        Faktura2016.My.MySettings.Default.FakturuSaugojimoKelias = katalogas
        forma.uzkrautiTabPerziurai("AB", numeris)
        Dim pranesimai = UzdarantPranesimus(Sub() forma.gautiFakturosDuomenisIsFormos())
        ' Exactly one message, the PDF-opening error, is expected, and the file is read right
        ' after, so it must already be written when that message appears.
        Assert.Equal({"Klaida atidarant PDF failą."}, pranesimai.ToArray())
        Return PdfTekstas(Path.Combine(katalogas, "AB" & numeris & ".pdf"))
    End Function

    Private Function Sumos(numeris As String) As String
        ' The three stored totals come back as one text of whole numbers in units of the
        ' precision, so at precision 2 an amount of 121,00 reads as 12100.
        Return Uzklausa("SELECT sumabepvm || '/' || pvm || '/' || sumasupvm FROM " & EinamaImone.fakturuLentele & " WHERE numeris='" & numeris & "'").ToString()
    End Function

    <Fact>
    Public Sub FakturaIrasomaRedaguojamaApmokamaIrTrinama()
        ImoneSuGaveju("123", "LT123")
        ' The text-only row is still stored as a line (three lines below) but adds nothing: 50,5 ×
        ' 2 + 20 × 1 = 121,00, VAT 21 % is 25,41, total 146,41; the price 50,5 is kept as 5050.
        Dim forma = IrasytiFaktura("001", {({"Konsultacijos", "val", "50,5", "2"}), ({"Programavimas", "vnt", "20", "1"}), ({"Pastaba", Nothing, Nothing, Nothing})})
        Assert.Equal("12100/2541/14641", Sumos("001"))
        Assert.Equal(3L, Uzklausa("SELECT COUNT(*) FROM " & EinamaImone.fakturuDetalizacijuLentele & " WHERE numeris='001'"))
        Assert.Equal("5050", Uzklausa("SELECT kaina FROM " & EinamaImone.fakturuDetalizacijuLentele & " WHERE eilutesnumeris=1").ToString())

        forma.uzkrautiTabRedagavimui("AB", "001")
        ' Saving the edited form rewrites the same invoice: 101,00 + 20 × 3 = 161,00, VAT 33,81,
        ' total 194,81, and quantity 3 is stored as 300.
        forma.DataGridView2.Rows(1).Cells("colKiekis").Value = "3"
        forma.gautiFakturosDuomenisIsFormos()
        Assert.Equal("16100/3381/19481", Sumos("001"))
        Assert.Equal("300", Uzklausa("SELECT kiekis FROM " & EinamaImone.fakturuDetalizacijuLentele & " WHERE eilutesnumeris=2").ToString())

        Dim faktura As New Faktura
        ' Marking paid sets arapmoketa to 1; deleting then removes the header and all of its
        ' lines.
        Assert.True(faktura.pazymetiKaipApmoketaPagalSerijaIrNumeri("AB", "001", True))
        Assert.Equal(1L, Uzklausa("SELECT arapmoketa FROM " & EinamaImone.fakturuLentele))
        Assert.True(faktura.trintiPagalSerijaIrNumeri("AB", "001"))
        Assert.Equal(0L, Uzklausa("SELECT COUNT(*) FROM " & EinamaImone.fakturuLentele))
        Assert.Equal(0L, Uzklausa("SELECT COUNT(*) FROM " & EinamaImone.fakturuDetalizacijuLentele))
        forma.Dispose()

        ' 2 500 000 kWh at precision 3 is more than a stored quantity can hold.
        Faktura2016.My.MySettings.Default.tikslumas = 3
        ' The Finally restores precision 2 even when the assertion inside fails, as the setting
        ' outlives this test.
        Try
            IrasytiFaktura("002", {({"Elektra", "kWh", "0,123", "2500000"})}, pranesimai:={"Klaida įrašant faktūrą į duomenų bazę!"}).Dispose()
        Finally
            Faktura2016.My.MySettings.Default.tikslumas = 2
        End Try
        ' The failed save leaves no header row; the count is 0 because invoice 001 was deleted
        ' above.
        Assert.Equal(0L, Uzklausa("SELECT COUNT(*) FROM " & EinamaImone.fakturuLentele))
    End Sub

    <Fact>
    Public Sub NaujaFakturaGaunaKitaNumeri()
        ImoneSuGaveju("123", "LT123")
        ' After 0012 the next proposal is 0013, keeping series AB and the four-digit width.
        IrasytiFaktura("0012", {({"Darbas", "val", "10", "1"})}).Dispose()
        Dim nauja As New Fakturos
        nauja.Show()
        nauja.kurtiNaujaFaktura()
        Assert.Equal("AB", nauja.txtFakturosSerija.Text)
        Assert.Equal("0013", nauja.txtFakturosNumeris.Text)
        nauja.Dispose()
    End Sub

    ''' <summary>
    ''' The main window's menu with no row marked says so and neither prints nor copies an invoice.
    ''' </summary>
    <Fact>
    Public Sub MeniuBePazymetosEilutes()
        ImoneSuGaveju("123", "LT123")
        Dim langas = Faktura2016.My.MyProject.Forms.Form1
        langas.Show()
        ' As a right click on the grid opens it: under Mono, Show alone leaves SourceControl empty.
        Dim atidaryti As Action = Sub()
                                      GetType(ContextMenuStrip).GetMethod("SetSourceControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(langas.form1ContextMenu, {langas.sioMenesioFakturosDataGrid})
                                      langas.form1ContextMenu.Show(langas.sioMenesioFakturosDataGrid, New Drawing.Point(5, 5))
                                  End Sub
        atidaryti()
        ' With no grid row marked, each menu item shows this single message and nothing else.
        Assert.Equal({"Nepasirinkta nei viena eilutė!"}, UzdarantPranesimus(Sub() langas.menuGeneruoti.PerformClick()).ToArray())
        atidaryti()
        Assert.Equal({"Nepasirinkta nei viena eilutė!"}, UzdarantPranesimus(Sub() langas.NaujaPagalPažymėtąToolStripMenuItem.PerformClick()).ToArray())
        langas.Hide()
    End Sub

    ''' <summary>
    ''' Three language settings over the same 146,41 invoice; an empty FKalba prints both languages
    ''' joined by a slash and, like en-US, uses a decimal point.
    ''' </summary>
    <Theory>
    <InlineData("lt-LT", "PVM SĄSKAITA FAKTŪRA", "Suma be PVM +121,00 EUR", "Vienas šimtas keturiasdešimt šeši EUR 41 ct", "")>
    <InlineData("en-US", "VAT INVOICE", "Amount excl. VAT +121.00 EUR", "One hundred forty-six EUR 41 ct", "")>
    <InlineData("", "PVM SĄSKAITA FAKTŪRA / VAT INVOICE", "Suma be PVM / Amount excl. VAT +121.00 EUR",
                "Vienas šimtas keturiasdešimt šeši EUR 41 ct", "One hundred forty-six EUR 41 ct")>
    Public Sub PdfKiekvienaKalba(kalba As String, pavadinimas As String, be As String, zodziais As String, zodziaisAngliskai As String)
        ImoneSuGaveju("123", "LT123")
        Faktura2016.My.MySettings.Default.FKalba = kalba
        Try
            Dim forma = IrasytiFaktura("002", {({"Konsultacijos", "val", "50,5", "2"}), ({"Programavimas", "vnt", "20", "1"})})
            Dim tekstas As String = Spausdinti(forma, "002")
            forma.Dispose()
            Assert.Contains(pavadinimas, tekstas)
            Assert.Contains("UAB Testas 123", tekstas)
            Assert.Contains("UAB Pirkėjas", tekstas)
            ' be is a regular expression: " +" matches any run of spaces between label and amount,
            ' and the dot in 121.00 matches any character.
            Assert.Matches(be, tekstas)
            Assert.Contains(zodziais, tekstas)
            ' For one-language runs zodziaisAngliskai is empty, which Contains always finds, so
            ' only the bilingual run checks the English words.
            Assert.Contains(zodziaisAngliskai, tekstas)
        Finally
            Faktura2016.My.MySettings.Default.FKalba = "lt-LT"
        End Try
    End Sub

    <Fact>
    Public Sub EiluciuNuolaidosProcentaisIrSuma()
        ImoneSuGaveju("123", "LT123")
        ' Percent line discounts: 30,00 less 5 % is 28,50, plus 20,00 gives 48,50; VAT 10,185 is
        ' stored as 10,19, total 58,69, and the discounts total 1,50.
        Dim procentais = IrasytiFaktura("010", {({"Darbas", "val", "10", "3", "5"}), ({"Medžiagos", "vnt", "20", "1", "0"})}, nuolaida:=1, procentine:=True)
        Assert.Equal("4850/1019/5869", Sumos("010"))
        Dim tekstas As String = Spausdinti(procentais, "010")
        procentais.Dispose()
        Assert.Matches("Viso nuolaidų +-1,50 EUR", tekstas)
        Assert.Matches("Suma su PVM +58,69 EUR", tekstas)

        ' Without the percent box the 2 is an amount off the whole line, not per unit: 30,00 −
        ' 2,00 = 28,00, VAT 5,88, total 33,88.
        Dim suma = IrasytiFaktura("011", {({"Darbas", "val", "10", "3", "2"})}, nuolaida:=1)
        Assert.Equal("2800/588/3388", Sumos("011"))
        tekstas = Spausdinti(suma, "011")
        suma.Dispose()
        Assert.Matches("Viso nuolaidų +-2,00 EUR", tekstas)
        Assert.Matches("Suma be PVM +28,00 EUR", tekstas)
    End Sub

    <Fact>
    Public Sub TusciaEilutesNuolaidaIrIkelimasTojePatFormoje()
        ImoneSuGaveju("123", "LT123")
        Dim forma = IrasytiFaktura("012", {({"Darbas", "val", "10", "3", "5"}), ({"Medžiagos", "vnt", "20", "1", Nothing})}, nuolaida:=1, procentine:=True)
        Assert.Equal("4850/1019/5869", Sumos("012"))
        Assert.Equal(0L, Uzklausa("SELECT nuolaidaeilutei FROM " & EinamaImone.fakturuDetalizacijuLentele & " WHERE numeris='012' AND eilutesnumeris=2"))

        ' Loading for viewing into the same form replaces the grid: two lines, the first with its
        ' discounted total 28,5 in cell 6.
        forma.uzkrautiTabPerziurai("AB", "012")
        Assert.Equal(2, forma.DataGridView2.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal(28.5D, CDec(forma.DataGridView2.Rows(0).Cells(6).Value))
        Assert.Equal("48,50", forma.txtSuma.Text)
        forma.Dispose()

        ' A discount chosen after the lines recounts them all; a line of text alone stays at 0.
        Dim nauja As New Fakturos
        nauja.Show()
        nauja.kurtiNaujaFaktura()
        nauja.DataGridView2.Rows.Add("Darbas", "val", "10", "3")
        nauja.DataGridView2.Rows.Add("Pastaba")
        ' The sum is 30,00 from the one priced line, and the text line's cell 4 holds 0 rather
        ' than Nothing.
        nauja.cmbNuolaida.SelectedIndex = 2
        Assert.Equal(0D, CDec(nauja.DataGridView2.Rows(1).Cells(4).Value))
        Assert.Equal("30,00", nauja.txtSuma.Text)
        nauja.Dispose()
    End Sub

    <Fact>
    Public Sub FakturosNuolaidaProcentaisIrSuma()
        ImoneSuGaveju("123", "LT123")
        ' 10 % off the invoice: 200,00 becomes 180,00, VAT 37,80, total 217,80; the PDF shows the
        ' subtotal, the percent as -10,00 % and the reduced sum.
        Dim procentais = IrasytiFaktura("020", {({"Darbas", "val", "100", "2"})}, nuolaida:=2, procentine:=True, fakturosNuolaida:="10")
        Assert.Equal("18000/3780/21780", Sumos("020"))
        Dim tekstas As String = Spausdinti(procentais, "020")
        procentais.Dispose()
        Assert.Matches("Tarpinė suma +200,00 EUR", tekstas)
        Assert.Matches("Nuolaida, % +-10,00 %", tekstas)
        Assert.Matches("Suma su nuolaida +180,00 EUR", tekstas)
        Assert.Matches("Suma su PVM +217,80 EUR", tekstas)

        ' 15,5 without the percent box is an amount: 200,00 − 15,50 = 184,50, VAT 38,745 stored as
        ' 38,75, total 223,25.
        Dim suma = IrasytiFaktura("021", {({"Darbas", "val", "100", "2"})}, nuolaida:=2, fakturosNuolaida:="15,5")
        Assert.Equal("18450/3875/22325", Sumos("021"))
        tekstas = Spausdinti(suma, "021")
        suma.Dispose()
        Assert.Matches("Nuolaida +-15,50 EUR", tekstas)
        Assert.Matches("Suma su PVM +223,25 EUR", tekstas)

        ' A non-numeric size stops the save with a message and no row; ticking percent afterwards
        ' still shows the undiscounted 200,00.
        Dim raides = IrasytiFaktura("023", {({"Darbas", "val", "100", "2"})}, nuolaida:=2, fakturosNuolaida:="abc", pranesimai:={"Nuolaidos dydis turi būti skaičius!"})
        raides.checkProcentineNuolaida.Checked = True
        Assert.Equal("200,00", raides.txtSuma.Text)
        raides.Dispose()
        Assert.Null(Uzklausa("SELECT numeris FROM " & EinamaImone.fakturuLentele & " WHERE numeris='023'"))

        Faktura2016.My.MySettings.Default.tikslumas = 3
        Try
            Dim tikslumasTrys = IrasytiFaktura("022", {({"Darbas", "val", "100", "2"})}, nuolaida:=2, procentine:=True, fakturosNuolaida:="10")
            ' At precision 3 the stored units are thousandths (180,000 as 180000), yet the PDF
            ' below still prints two decimals.
            Assert.Equal("180000/37800/217800", Sumos("022"))
            tekstas = Spausdinti(tikslumasTrys, "022")
            tikslumasTrys.Dispose()
        Finally
            Faktura2016.My.MySettings.Default.tikslumas = 2
        End Try
        Assert.Matches("Nuolaida, % +-10,00 %", tekstas)
        Assert.Matches("Suma su nuolaida +180,00 EUR", tekstas)
        Assert.Matches("PVM 21 % +37,80 EUR", tekstas)
        Assert.Matches("Suma su PVM +217,80 EUR", tekstas)
    End Sub

    <Fact>
    Public Sub KreditineIrAtvirkstinisPvm()
        ImoneSuGaveju("123", "LT123")
        ' The credit invoice's totals are stored positive; the minus appears only in the PDF, on
        ' the amounts and as Minus before the words.
        Dim kreditine = IrasytiFaktura("030", {({"Grąžinimas", "vnt", "100", "1"})}, kreditine:=True)
        Assert.Equal("10000/2100/12100", Sumos("030"))
        Dim tekstas As String = Spausdinti(kreditine, "030")
        kreditine.Dispose()
        Assert.Contains("KREDITINĖ PVM SĄSKAITA FAKTŪRA", tekstas)
        Assert.Matches("Suma be PVM +-100,00 EUR", tekstas)
        Assert.Matches("Suma su PVM +-121,00 EUR", tekstas)
        Assert.Contains("Minus Vienas šimtas dvidešimt vienas EUR 00 ct", tekstas)

        Faktura2016.My.MySettings.Default.atvirkstinioPVMPastaba = "Taikomas atvirkštinis PVM apmokestinimas."
        Try
            ' The reverse-charge flag is stored as 1, the amount payable is the 100,00 without
            ' VAT, and the note from the setting is printed.
            Dim atvirkstinis = IrasytiFaktura("031", {({"Statyba", "vnt", "100", "1"})}, atvirkstinis:=True)
            tekstas = Spausdinti(atvirkstinis, "031")
            atvirkstinis.Dispose()
        Finally
            Faktura2016.My.MySettings.Default.atvirkstinioPVMPastaba = ""
        End Try
        Assert.Equal(1L, Uzklausa("SELECT aratvirkstinispvm FROM " & EinamaImone.fakturuLentele & " WHERE numeris='031'"))
        Assert.Matches("Suma apmokėjimui +100,00 EUR", tekstas)
        Assert.Contains("Taikomas atvirkštinis PVM apmokestinimas.", tekstas)
    End Sub

    <Fact>
    Public Sub PardavejasBePvmKodo()
        ' A natural person with code A456 and no VAT code: VAT and total are stored as 0, and the
        ' PDF drops the PVM title and shows a single 60,00 total.
        ImoneSuGaveju("A456", "", fizinis:=True)
        Dim logotipas As String = Path.Combine(katalogas, "logo.png")
        Using paveikslas As New Drawing.Bitmap(40, 20)
            paveikslas.Save(logotipas, Drawing.Imaging.ImageFormat.Png)
        End Using
        Faktura2016.My.MySettings.Default.LogotipoKelias = logotipas
        Dim tekstas As String
        Try
            Dim forma = IrasytiFaktura("040", {({"Paslauga", "vnt", "30", "2"})})
            Assert.Equal("6000/0/0", Sumos("040"))
            tekstas = Spausdinti(forma, "040")
            forma.Dispose()
        Finally
            Faktura2016.My.MySettings.Default.LogotipoKelias = ""
        End Try
        ' Code page 28591 maps each byte to one character, so the raw PDF can be searched for the
        ' image object the logo adds.
        Assert.Contains("/Subtype/Image", File.ReadAllText(Path.Combine(katalogas, "AB040.pdf"), Text.Encoding.GetEncoding(28591)))
        Assert.Contains("SĄSKAITA FAKTŪRA", tekstas)
        Assert.DoesNotContain("PVM SĄSKAITA", tekstas)
        Assert.Matches("Asmens kodas: +A456", tekstas)
        Assert.Matches("Bendra suma +60,00 EUR", tekstas)
        Assert.Contains("Šešiasdešimt EUR 00 ct", tekstas)
    End Sub
End Class
