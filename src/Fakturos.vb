' Manages the company's invoices in a SQLite table named by EinamaImone.fakturuLentele, through
' two tabs: a list (DataGridView1) and an editor for one invoice with recipient fields, header
' fields and item lines (DataGridView2). The editor's tab caption tabNaujas.Text is the shared
' mode ("Nauja", "Redaguoti", "Peržiūrėti"), and gautiFakturosDuomenisIsFormos uses it to decide
' whether the form's contents are inserted, updated or turned into a PDF. Editing lines, discount
' mode or VAT runs paskaiciuotiDataGridSumas for the line sums, then uzkrautiSumas for the totals
' under the grid. Amounts and percents are kept in the database as integers scaled by 10^tikslumas
' and divided back on reading. EinamaImone.arPvmMoketojas decides how many list columns exist and
' whether VAT controls are shown.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports System.Data.SQLite

Public Class Fakturos


    ''' <summary>
    ''' formatuotiStulpelius indexes the columns created by binding, so it runs only after
    ''' uzkrautiFakturas has filled the list; on a failed load it is skipped to avoid indexing
    ''' columns that do not exist.
    ''' </summary>
    Private Sub Fakturos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If uzkrautiFakturas() = False Then
            MessageBox.Show("Klaida skaitant iš faktūrų lentelės!")
            Return
        End If
        formatuotiStulpelius()
    End Sub

    ''' <summary>
    ''' Hides every VAT control and forces the VAT percent to a read-only "0", so uzkrautiSumas
    ''' yields VAT 0.00 and a total equal to the sum. The sum box is moved to the grid's
    ''' bottom-right corner with its label to its left, e.g. a grid at X 10 and 600 wide with a
    ''' 100-wide box puts the box at Left 510.
    ''' </summary>
    Private Sub nePvmMoketojasNustatymai()
        lblPVM.Visible = False
        txtPVMSuma.Visible = False
        lblViso.Visible = False
        txtVisoSuma.Visible = False
        txtPVMProcentas.Text = "0"
        txtPVMProcentas.ReadOnly = True
        checkAtvirkstinisPVM.Visible = False
        txtSuma.Left = DataGridView2.Location.X + DataGridView2.Width - txtSuma.Width
        txtSuma.Top = DataGridView2.Location.Y + DataGridView2.Height + 2
        lblSuma.Left = txtSuma.Left - lblSuma.Width
        lblSuma.Top = txtSuma.Top + 2
    End Sub
    ''' <summary>
    ''' Column positions follow the SELECT order in uzkrautiFakturas: series, number, date, buyer
    ''' code, then one amount column for a non-payer or three for a VAT payer. It must run with the
    ''' same arPvmMoketojas value as the load, or Columns(5) and Columns(6) would be out of range.
    ''' Amounts are shown with two decimals whatever the invoice precision.
    ''' </summary>
    Private Sub formatuotiStulpelius()

        DataGridView1.Columns(0).HeaderText = "Serija"
        DataGridView1.Columns(1).HeaderText = "Numeris"
        DataGridView1.Columns(2).HeaderText = "Data"
        DataGridView1.Columns(3).HeaderText = "Pirkėjo kodas"

        If EinamaImone.arPvmMoketojas = True Then
            DataGridView1.Columns(4).HeaderText = "Suma be PVM"
            DataGridView1.Columns(5).HeaderText = "PVM"
            DataGridView1.Columns(6).HeaderText = "Suma su PVM"
            DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(4).DefaultCellStyle.Format = "N2"
            DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(5).DefaultCellStyle.Format = "N2"
            DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(6).DefaultCellStyle.Format = "N2"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(4).Width = 75
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(5).Width = 75
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(6).Width = 75
        Else
            DataGridView1.Columns(4).HeaderText = "Suma"
            DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(4).DefaultCellStyle.Format = "N2"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(4).Width = 75


        End If
    End Sub
    ''' <summary>
    ''' Returns False if opening the connection or running the query throws, and then the list keeps
    ''' its earlier contents. Each stored amount is divided by 10 raised to that row's own
    ''' tikslumas, so 12345 with tikslumas 2 shows as 123.45. Rows come newest invoice date first.
    ''' </summary>
    Private Function uzkrautiFakturas() As Boolean
        Dim grazintiReiksme As Boolean = True
        Using konekcija As New SQLiteConnection(My.Settings.connectionString)
            Try
                konekcija.Open()
                Dim komanda As String = ""

                ' The VAT payer query returns three amount columns, matching the seven columns
                ' formatuotiStulpelius expects in that case.
                If EinamaImone.arPvmMoketojas = True Then
                    komanda = "SELECT serija, numeris, saskaitosdata, pirkejas, sumabepvm/(POWER(10,tikslumas)/1.0) AS sumabepvm, pvm/(POWER(10,tikslumas)/1.0) AS pvmsuma, 
                            sumasupvm/(POWER(10,tikslumas)/1.0) AS sumasupvm FROM " & EinamaImone.fakturuLentele & " ORDER BY saskaitosdata DESC"
                Else
                    komanda = "SELECT serija, numeris, saskaitosdata, pirkejas, sumabepvm/(POWER(10,tikslumas)/1.0) AS sumabepvm FROM " & EinamaImone.fakturuLentele & " ORDER BY saskaitosdata DESC"
                End If
                Dim dataSutalpinimui As New DataSet
                Using adapteris As New SQLiteDataAdapter(komanda, konekcija)
                    adapteris.Fill(dataSutalpinimui)
                    ' Binding creates the list's columns; DataGridView1_ColumnAdded gives each one
                    ' a String value type as it is added.
                    DataGridView1.DataSource = dataSutalpinimui.Tables(0).DefaultView
                End Using
            Catch ex As Exception
                grazintiReiksme = False
            End Try
        End Using
        Return grazintiReiksme
    End Function

    ''' <summary>
    ''' True locks every recipient field and the natural-person box; False opens them. New and edit
    ''' modes pass True, so a recipient is brought in through the Gavejai form, while view mode
    ''' passes False.
    ''' </summary>
    Private Sub disableEnableGavejoLaukeliai(ardisable As Boolean)
        txtGPavadinimas.ReadOnly = ardisable
        txtGKodas.ReadOnly = ardisable
        txtGPvm.ReadOnly = ardisable
        txtGAdresas.ReadOnly = ardisable
        txtGBankas.ReadOnly = ardisable
        txtGBankokodas.ReadOnly = ardisable
        txtGBankosask.ReadOnly = ardisable
        txtGTelefonas.ReadOnly = ardisable
        txtGElpastas.ReadOnly = ardisable
        txtGGavo.ReadOnly = ardisable
        txtGPareigos.ReadOnly = ardisable
        checkGavejasFizinis.Enabled = Not ardisable
        checkGavejasFizinis.AutoCheck = Not ardisable
    End Sub

    'turi būti public, kad galėtų būti kviečiama iš Faktura klasės.
    Public Sub uzkrautiSumas()
        ' Totals come from DataGridView2 only: each row's column 4 (line sum) is added, or column
        ' 6 (sum after line discount) when the discount columns exist. The invoice-wide discount
        ' and VAT are then applied, and all three boxes are written with two decimals.
        Dim arBuvoNuolaida As Boolean = False
        ' The colNuolaida column exists only in line-discount mode, as added by
        ' cmbNuolaida_SelectedIndexChanged and removed for the other two modes.
        If DataGridView2.Columns.Contains("colNuolaida") = True Then
            arBuvoNuolaida = True
        End If
        Dim Suma As Decimal = 0
        Dim pvmSuma As Decimal = 0
        Dim sumasupvm As Decimal = 0
        For Each eilute As DataGridViewRow In DataGridView2.Rows

            If arBuvoNuolaida = False Then
                Suma = eilute.Cells(4).Value + Suma
            Else
                Suma = eilute.Cells(6).Value + Suma
            End If
        Next

        ' The invoice-wide discount applies only in mode 2 and only when no line-discount columns
        ' exist. A blank box or text that does not parse counts as 0. Percent example: 200 at 10
        ' gives 200 - 20.00 = 180.
        If cmbNuolaida.SelectedIndex = 2 And arBuvoNuolaida = False Then
            Dim nuolaidosDydis As Decimal
            Decimal.TryParse(txtNuolaidosDydis.Text.Trim, nuolaidosDydis)
            If checkProcentineNuolaida.Checked = True Then
                Suma -= Math.Round(Suma * nuolaidosDydis / 100, 2, MidpointRounding.AwayFromZero)
            Else
                Suma -= nuolaidosDydis
            End If
        End If

        Try
            ' The VAT amount shown in txtPVMSuma is computed from the sum before it is
            ' rounded. A VAT percent that does not parse leaves it at 0. Example:
            ' Suma 10.005 at 21 gives VAT 2.10, Suma 10.01 and total 12.11.
            pvmSuma = Math.Round(Suma * Decimal.Parse(txtPVMProcentas.Text.Trim) / 100, 2, MidpointRounding.AwayFromZero)
        Catch ex As Exception
        End Try
        ' Only after VAT is taken is the sum itself rounded, so the total adds the rounded sum to
        ' the already rounded VAT.
        Suma = Math.Round(Suma, 2, MidpointRounding.AwayFromZero)
        sumasupvm = Suma + pvmSuma
        ' The boxes always show two decimals, even when the line grid uses another precision from
        ' cmbTikslumas.
        txtSuma.Text = Suma.ToString("N2")
        txtPVMSuma.Text = pvmSuma.ToString("N2")
        txtVisoSuma.Text = sumasupvm.ToString("N2")
    End Sub

    ''' <summary>
    ''' Prepares the editor tab for a new invoice and unlocks its controls. The mode text must be
    ''' "Nauja" before isvalytiLaukelius, which clears the recipient code only in that mode, and the
    ''' next series and number are filled after clearing, since clearing empties them.
    ''' </summary>
    Friend Sub kurtiNaujaFaktura()
        ' Setting index 0 runs cmbNuolaida_SelectedIndexChanged when the index changes, which
        ' removes any line-discount columns left from a previous invoice.
        cmbNuolaida.SelectedIndex = 0
        cmbTikslumas.Text = My.Settings.tikslumas
        If EinamaImone.arPvmMoketojas = False Then
            nePvmMoketojasNustatymai()
        End If
        tabcontrolFakturos.SelectTab(1)
        tabNaujas.Text = "Nauja"
        btnIrasytiGaveja.Text = "Įrašyti"
        isvalytiLaukelius()
        uzkrautiSerijaIrNumeri()
        txtFakturosNumeris.ReadOnly = False
        txtFakturosSerija.ReadOnly = False
        dateFakturos.Enabled = True
        dateApmokejimo.Enabled = True
        checkKreditine.AutoCheck = True
        txtValiuta.ReadOnly = False
        txtPVMProcentas.ReadOnly = False
        cmbNuolaida.Enabled = True
        cmbTikslumas.Enabled = True
        checkProcentineNuolaida.AutoCheck = True
        txtNuolaidosDydis.ReadOnly = False
        DataGridView2.ReadOnly = False
        checkAtvirkstinisPVM.AutoCheck = True
        checkIsankstine.AutoCheck = True
        checkApmoketa.AutoCheck = True
        ' Repeated because the unlocking above makes the VAT percent editable again; for a
        ' non-payer it must return to a read-only "0".
        If EinamaImone.arPvmMoketojas = False Then
            nePvmMoketojasNustatymai()
        End If
        btnPasirinktiGaveja.Enabled = True
        ' Recipient fields stay read-only in a new invoice; they are filled by choosing a
        ' recipient with btnPasirinktiGaveja.
        disableEnableGavejoLaukeliai(True)

    End Sub

    ''' <summary>
    ''' Opens the kurtiKontekstinisMeniu menu directly under the button rather than acting at once.
    ''' </summary>
    Private Sub btnNauja_Click(sender As Object, e As EventArgs) Handles btnNauja.Click

        kurtiKontekstinisMeniu.Show(btnNauja, 0, btnNauja.Height)

    End Sub
    ''' <summary>
    ''' Suggests the next invoice by taking the last series and number from Faktura and adding one
    ''' to the number. If either value is missing or empty (VB compares an empty string equal to
    ''' Nothing), nothing is changed; if the number is not a whole number, e.g. "A12", the series is
    ''' filled but the number box is left as it was.
    ''' </summary>
    Private Sub uzkrautiSerijaIrNumeri()
        Dim fakt As New Faktura
        Dim gautasMasyvas() As String
        gautasMasyvas = fakt.gautiPaskutinesFakturosSerijaIrNumeri()
        If gautasMasyvas(0) = Nothing Or gautasMasyvas(1) = Nothing Then Return
        txtFakturosSerija.Text = gautasMasyvas(0)
        Dim numeris As String = gautasMasyvas(1)
        Dim numerioIlgis As Integer = gautasMasyvas(1).Length
        Dim numCNV As Integer
        Try
            numCNV = Integer.Parse(numeris)
        Catch ex As Exception
            Return
        End Try
        Dim sekantisNumeris As Integer = numCNV + 1

        Try
            ' Leading zeros keep the last number's length, e.g. "005" gives "006" and "0012" gives
            ' "0013". A longer number, as "999" to "1000", is not cut.
            Dim apdorotasNumeris As String = sekantisNumeris.ToString.PadLeft(numerioIlgis, "0"c)
            txtFakturosNumeris.Text = apdorotasNumeris
        Catch ex As Exception
            Return
        End Try
    End Sub

    ''' <summary>
    ''' kasIskviete is set to 1 before the Gavejai form opens and reset to 0 when this form closes.
    ''' </summary>
    Private Sub btnPasirinktiGaveja_Click(sender As Object, e As EventArgs) Handles btnPasirinktiGaveja.Click
        Dim gav As New Gavejai
        Gavejai.kasIskviete = 1
        gav.Show()
    End Sub

    Private Sub Fakturos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Gavejai.kasIskviete = 0
    End Sub

    ''' <summary>
    ''' Resets the editor to defaults: today's dates, EUR, VAT from My.Settings.PVM, no discount and
    ''' an empty line grid. The recipient code survives outside "Nauja" mode. uzkrautiSumas then
    ''' shows zero totals, and non-payer settings run last so they override the VAT percent from
    ''' settings.
    ''' </summary>
    Private Sub isvalytiLaukelius()
        txtGPavadinimas.Text = ""
        If tabNaujas.Text = "Nauja" Then
            txtGKodas.Text = ""
        End If
        txtGPvm.Text = ""
        txtGAdresas.Text = ""
        txtGBankas.Text = ""
        txtGBankokodas.Text = ""
        txtGBankosask.Text = ""
        txtGTelefonas.Text = ""
        txtGElpastas.Text = ""
        checkGavejasFizinis.Checked = False
        txtGGavo.Text = ""
        txtGPareigos.Text = ""
        txtPastabos.Text = ""
        txtFakturosSerija.Text = ""
        txtFakturosNumeris.Text = ""
        dateFakturos.Value = Date.Today
        dateApmokejimo.Value = Date.Today
        txtValiuta.Text = "EUR"
        txtPVMProcentas.Text = My.Settings.PVM
        cmbNuolaida.SelectedIndex = 0
        cmbNuolaida.CausesValidation = True
        checkProcentineNuolaida.Checked = False
        checkApmoketa.Checked = False
        checkAtvirkstinisPVM.Checked = False
        checkIsankstine.Checked = False
        checkKreditine.Checked = False
        checkArPvmSf.Visible = False
        ' The data source is detached first because Rows.Clear cannot be used on a data-bound
        ' DataGridView.
        DataGridView2.DataSource = Nothing
        DataGridView2.Rows.Clear()
        uzkrautiSumas()

        If Not EinamaImone.arPvmMoketojas Then
            nePvmMoketojasNustatymai()
        End If
    End Sub
    ''' <summary>
    ''' The button's caption changes with the mode, but every click goes through the same save,
    ''' update or PDF routine.
    ''' </summary>
    Private Sub btnIrasytiGaveja_Click(sender As Object, e As EventArgs) Handles btnIrasytiGaveja.Click
        gautiFakturosDuomenisIsFormos()

    End Sub
    ''' <summary>
    ''' Validates the form, makes sure a recipient is chosen, converts the fields into a Faktura and
    ''' then inserts, updates or renders it according to tabNaujas.Text. After an insert or update
    ''' the list tab is reloaded; after a PDF the editor stays open.
    ''' </summary>
    Friend Sub gautiFakturosDuomenisIsFormos()
        If validuojam() = False Then
            'klaidų pranešimai atliekami validuojam funkcijoje.
            MessageBox.Show("Užpildykite visus privalomus laukelius!")
            Return
        End If


        'gautos faktūros duomenis paverčiam į Faktūros tipo objektą ir laikinai išsaugom atmintyje
        'Tada, priklausomai nuo to, ką norim daryti (pvz. generuot PDF), atliekam tolesnius veiksmus su gautu objektu.

        If txtGKodas.Text = "" And checkGavejasFizinis.Checked = False Then
            Dim gav As New Gavejai
            Gavejai.kasIskviete = 1
            gav.Show()
            Return
        End If

        Dim arYraKreditne As Boolean = checkKreditine.Checked
        Dim gPav As String = txtGPavadinimas.Text.Trim
        Dim gKodas As String = txtGKodas.Text.Trim
        Dim gPvmKodas As String = txtGPvm.Text.Trim
        Dim gAdresas As String = txtGAdresas.Text.Trim
        Dim gBankas As String = txtGBankas.Text.Trim
        Dim gBankoKodas As String = txtGBankokodas.Text.Trim
        Dim gBankoSask As String = txtGBankosask.Text.Trim
        Dim gTelefonasFax As String = txtGTelefonas.Text.Trim
        Dim gElPastas As String = txtGElpastas.Text.Trim
        Dim gSaskaitosGavejas As String = txtGGavo.Text.Trim
        Dim gAtstovauja As String = txtGPareigos.Text.Trim
        Dim FizinisAsmuo As Boolean = checkGavejasFizinis.Checked
        Dim FNumeris As String = txtFakturosNumeris.Text.Trim
        Dim FSerija As String = txtFakturosSerija.Text.Trim
        Dim FPastabos As String = txtPastabos.Text.Trim
        ' The lt-LT culture makes the comma the decimal separator for the parsing of the VAT
        ' percent below and for gPvmProcentas.ToString passed to Helper.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("lt-LT")
        Threading.Thread.CurrentThread.CurrentUICulture = Globalization.CultureInfo.CreateSpecificCulture("lt-LT")

        Dim FMetaiD As Integer = dateFakturos.Value.Year
        Dim FMenuoD As Integer = dateFakturos.Value.Month
        Dim FDienaD As Integer = dateFakturos.Value.Day
        ' Helper.padWithZero returns the month and day texts in that order, which are joined with
        ' the year into a year-month-day string.
        Dim dataRez() As String = Helper.padWithZero(FMenuoD, FDienaD)
        Dim FData As String = FMetaiD.ToString + "-" + dataRez(0) + "-" + dataRez(1)


        Dim FMetaiA As Integer = dateApmokejimo.Value.Year
        Dim FMenuoA As Integer = dateApmokejimo.Value.Month
        Dim FDienaA As Integer = dateApmokejimo.Value.Day
        Dim dataRezA() As String = Helper.padWithZero(FMenuoA, FDienaA)
        Dim fApmokDiena As String = FMetaiA.ToString + "-" + dataRezA(0) + "-" + dataRezA(1)

        Dim fValiuta As String = txtValiuta.Text.Trim
        Dim gPvmProcentas As Decimal
        If Decimal.TryParse(txtPVMProcentas.Text.Trim, gPvmProcentas) = False Then
            MessageBox.Show("PVM procentas turi būti skaičius!")
            Return
        End If
        Dim sumosTikslumas As Integer
        ' A precision that is not a whole number resets the combo to its first entry and stops the
        ' save.
        Try
            sumosTikslumas = Integer.Parse(cmbTikslumas.Text)
        Catch ex As Exception
            cmbTikslumas.SelectedIndex = 0
            MessageBox.Show("Nepavyko apdoroti faktūros tikslumo reikšmės. Faktūros tikslumas turi būti skaičius!", "Klaida", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        ' The VAT percent is stored in pvmVnt using the invoice precision;
        ' uzpildytiFakturosDuomenimis divides it back by 10^tikslumas when loading.
        Dim pvmVnt As Integer = Helper.stringToIntegerForDB(gPvmProcentas.ToString, sumosTikslumas)
        Dim arNuolaidaDetalizacijoje As Integer
        Dim arProcentineDetalNuolaida As Integer
        Dim arProcentineFakturNuolaida As Integer
        Dim arNuolaidaFakturai As Integer
        Dim fakturosNuolaida As Integer


        ' Discount encoding: index 0 leaves all five values at 0. Index 1 sets
        ' arNuolaidaDetalizacijoje to 1, and arProcentineDetalNuolaida to 1 for a percent discount.
        ' Index 2 sets arNuolaidaFakturai to 1 and arProcentineFakturNuolaida to 1 for a percent
        ' discount, and puts the scaled amount in fakturosNuolaida.
        If cmbNuolaida.SelectedIndex = 0 Then
            arNuolaidaDetalizacijoje = 0
            arProcentineDetalNuolaida = 0
            arProcentineFakturNuolaida = 0
            arNuolaidaFakturai = 0
            fakturosNuolaida = 0
        ElseIf cmbNuolaida.SelectedIndex = 1 Then
            arNuolaidaDetalizacijoje = 1
            If checkProcentineNuolaida.Checked = True Then
                arProcentineDetalNuolaida = 1
            Else
                arProcentineDetalNuolaida = 0
            End If
            arProcentineFakturNuolaida = 0
            arNuolaidaFakturai = 0
            fakturosNuolaida = 0
        ElseIf cmbNuolaida.SelectedIndex = 2 Then
            arNuolaidaDetalizacijoje = 0
            arProcentineDetalNuolaida = 0
            If checkProcentineNuolaida.Checked = True Then
                arProcentineFakturNuolaida = 1
            Else
                arProcentineFakturNuolaida = 0
            End If
            arNuolaidaFakturai = 1
            ' Dots are turned into commas before IsNumeric because the current culture is lt-LT; a
            ' blank amount passes this check.
            If txtNuolaidosDydis.Text.Trim <> "" And Not IsNumeric(Replace(txtNuolaidosDydis.Text, ".", ",")) Then
                MessageBox.Show("Nuolaidos dydis turi būti skaičius!")
                Return
            End If
            fakturosNuolaida = Helper.stringToIntegerForDB(txtNuolaidosDydis.Text, sumosTikslumas)
        End If

        ' Check boxes are stored as 1 or 0 integers, the same values uzpildytiFakturosDuomenimis
        ' compares with "1" when loading.
        Dim arApmoketa As Integer = 0
        If checkApmoketa.Checked = True Then
            arApmoketa = 1
        Else
            arApmoketa = 0
        End If
        Dim arIsankstineSaskaita As Integer = 0
        Dim arAtvirkstinisPVM As Integer = 0
        If checkIsankstine.Checked = True Then
            arIsankstineSaskaita = 1
        End If
        If checkAtvirkstinisPVM.Checked = True Then
            arAtvirkstinisPVM = 1
        End If

        ' The line grid's rows are passed as they stand, so line sums and discounts computed in
        ' the grid go into the invoice.
        Dim Gfaktura As New Faktura(gPav, gKodas, gPvmKodas, gAdresas, gBankas, gBankoKodas, gBankoSask, gTelefonasFax, gElPastas, gSaskaitosGavejas, gAtstovauja,
                    FNumeris, FSerija, FData, fApmokDiena, fValiuta, pvmVnt, DataGridView2.Rows, arYraKreditne, FPastabos,
                    FizinisAsmuo, arNuolaidaDetalizacijoje, arProcentineDetalNuolaida, arNuolaidaFakturai, arProcentineFakturNuolaida, fakturosNuolaida, arApmoketa, sumosTikslumas, arIsankstineSaskaita, arAtvirkstinisPVM, False, False)
        ' A failed insert stops here with the editor still open, so the user can correct the data
        ' and retry.
        If tabNaujas.Text = "Nauja" Then
            If Gfaktura.irasytiIDB() = False Then
                MessageBox.Show("Klaida įrašant faktūrą į duomenų bazę!")
                Return
            End If
        End If
        If tabNaujas.Text = "Redaguoti" Then
            Gfaktura.atnaujinti()
        End If
        ' In view mode the button only renders the PDF, and the return keeps the user on the
        ' editor tab without reloading the list.
        If tabNaujas.Text = "Peržiūrėti" Then
            Gfaktura.generuotiPDF()
            Return
        End If

        ' The list's tab is shown first: a hidden grid makes its columns anew when it appears.
        tabcontrolFakturos.SelectTab(0)
        If uzkrautiFakturas() Then formatuotiStulpelius()
    End Sub

    ''' <summary>
    ''' Validating only marks fields through ErrorProvider1; e.Cancel is never set, so focus can
    ''' still leave an empty field.
    ''' </summary>
    Private Sub txtFakturosSerija_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFakturosSerija.Validating
        validuojam()

    End Sub
    ''' <summary>
    ''' Checks series, number, VAT percent and currency for non-blank text after trimming. Every
    ''' field is checked instead of stopping at the first failure, so each empty one is marked and
    ''' each filled one has its mark cleared.
    ''' </summary>
    Private Function validuojam() As Boolean
        Dim rezultatas As Boolean = True
        If txtFakturosSerija.Text.Trim = "" Then
            ErrorProvider1.SetError(txtFakturosSerija, "Nurodykite faktūros seriją!")
            rezultatas = False
        Else
            ErrorProvider1.SetError(txtFakturosSerija, "")
        End If
        If txtFakturosNumeris.Text.Trim = "" Then
            ErrorProvider1.SetError(txtFakturosNumeris, "Nurodykite faktūros numerį!")
            rezultatas = False

        Else
            ErrorProvider1.SetError(txtFakturosNumeris, "")
        End If
        If txtPVMProcentas.Text.Trim = "" Then
            ErrorProvider1.SetError(txtPVMProcentas, "Nurodykite pvm procentą!")
            rezultatas = False

        Else
            ErrorProvider1.SetError(txtPVMProcentas, "")
        End If
        If txtValiuta.Text.Trim = "" Then
            ErrorProvider1.SetError(txtValiuta, "Nurodykite valiutą!")
            rezultatas = False

        Else
            ErrorProvider1.SetError(txtValiuta, "")
        End If
        Return rezultatas
    End Function

    Private Sub txtFakturosNumeris_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFakturosNumeris.Validating
        validuojam()
    End Sub

    Private Sub txtPVMProcentas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPVMProcentas.Validating
        validuojam()
    End Sub

    Private Sub txtValiuta_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtValiuta.Validating
        validuojam()
    End Sub

    Private Sub cmbNuolaida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNuolaida.SelectedIndexChanged
        ' Precision falls back to 2 when cmbTikslumas does not hold a whole number.
        Dim sumosTikslumas As Integer = 2
        Try
            sumosTikslumas = Integer.Parse(cmbTikslumas.Text)
        Catch ex As Exception

        End Try
        ' Index 0 is no discount, index 1 a discount per line and index 2 one discount for the
        ' whole invoice.
        If cmbNuolaida.SelectedIndex = 0 Then
            'be nuolaidos
            checkProcentineNuolaida.Visible = False
            txtNuolaidosDydis.Text = ""
            txtNuolaidosDydis.Visible = False
            lblNuolaidosDydis.Visible = False

            If DataGridView2.Columns.Contains("colNuolaida") = True Then
                DataGridView2.Columns.Remove("colNuolaida")
                DataGridView2.Columns.Remove("colSumaSuNuolaida")

            End If
        End If

        If cmbNuolaida.SelectedIndex = 1 Then
            'nuolaida eilutei
            checkProcentineNuolaida.Visible = True
            txtNuolaidosDydis.Text = ""
            txtNuolaidosDydis.Visible = False
            lblNuolaidosDydis.Visible = False
            ' The two columns are appended after the five bound columns, so they become Cells(5)
            ' and Cells(6), the positions paskaiciuotiDataGridSumas and uzkrautiSumas read. The
            ' empty-cell text is "0," plus one zero per decimal, e.g. precision 3 gives "0,000".
            If DataGridView2.Columns.Contains("colNuolaida") = False Then
                DataGridView2.Columns.Add("colNuolaida", "Nuolaida")
                DataGridView2.Columns("colNuolaida").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView2.Columns("colNuolaida").DefaultCellStyle.NullValue = "0," + String.Join("", Enumerable.Repeat("0", sumosTikslumas))
                DataGridView2.Columns("colNuolaida").Width = 75
                DataGridView2.Columns("colNuolaida").DefaultCellStyle.Format = "N" + sumosTikslumas.ToString

                DataGridView2.Columns.Add("colSumaSuNuolaida", "Suma su nuol.")
                DataGridView2.Columns("colSumaSuNuolaida").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView2.Columns("colSumaSuNuolaida").Width = 75
                DataGridView2.Columns("colSumaSuNuolaida").DefaultCellStyle.Format = "N" + sumosTikslumas.ToString
                DataGridView2.Columns("colSumaSuNuolaida").DefaultCellStyle.NullValue = "0," + String.Join("", Enumerable.Repeat("0", sumosTikslumas))
                ' The wider grid needs more room, so a form narrower than 930 is widened to 1050.
                If Me.Width < 930 Then
                    Me.Width = 1050
                End If
            End If

        End If
        If cmbNuolaida.SelectedIndex = 2 Then
            'nuolaida faktūrai
            checkProcentineNuolaida.Visible = True
            txtNuolaidosDydis.Visible = True
            ' The box starts at "0" so the invoice discount has no effect until an amount is
            ' entered.
            txtNuolaidosDydis.Text = "0"
            lblNuolaidosDydis.Visible = True
            If DataGridView2.Columns.Contains("colNuolaida") = True Then
                DataGridView2.Columns.Remove("colNuolaida")
                DataGridView2.Columns.Remove("colSumaSuNuolaida")
            End If
        End If
        ' Lines are recomputed for the new mode before totals, since uzkrautiSumas reads the line
        ' sums.
        paskaiciuotiDataGridSumas()
        uzkrautiSumas()

    End Sub
    ''' <summary>
    ''' With a cell event it recomputes only that row; without one it recomputes every row except
    ''' the new-row placeholder. Price, quantity and discount are read as text, dots become commas,
    ''' and each is parsed (failing text counts as 0) and rounded to the precision before use.
    ''' Example at precision 2: price "1.005" becomes 1.01 and quantity 3 gives a line sum of 3.03.
    ''' </summary>
    Private Sub paskaiciuotiDataGridSumas(Optional ByRef eilute As DataGridViewCellEventArgs = Nothing)
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("lt-LT")
        Threading.Thread.CurrentThread.CurrentUICulture = Globalization.CultureInfo.CreateSpecificCulture("lt-LT")

        Dim kaina As String = ""
        Dim kiekis As String = ""
        Dim nuolaida As String = ""
        Dim sumosTikslumas As Integer = 2
        Dim sumaBePVM As Decimal
        Dim kainaDec As Decimal
        Dim kiekisDec As Decimal
        Dim nuolaidaDec As Decimal
        Try
            sumosTikslumas = Integer.Parse(cmbTikslumas.Text)
        Catch ex As Exception
        End Try

        'jei kviečiama iš DataGridView2_CellEndEdit
        If Not eilute Is Nothing Then
            ' Price and quantity are read before the discount, so in a grid without Cells(5) the
            ' caught error loses only the discount. An empty cell makes ToString throw, and the
            ' rest of that row's values stay empty and count as 0.
            Dim currentEilute As DataGridViewRow = DataGridView2.Rows(eilute.RowIndex)
            Try

                kaina = Replace(currentEilute.Cells(2).Value.ToString, ".", ",")
                kiekis = Replace(currentEilute.Cells(3).Value.ToString, ".", ",")
                nuolaida = Replace(currentEilute.Cells(5).Value.ToString, ".", ",")
            Catch ex As Exception
            End Try
            Decimal.TryParse(kaina, kainaDec)
            kainaDec = Math.Round(kainaDec, sumosTikslumas, MidpointRounding.AwayFromZero)
            Decimal.TryParse(kiekis, kiekisDec)
            kiekisDec = Math.Round(kiekisDec, sumosTikslumas, MidpointRounding.AwayFromZero)
            Decimal.TryParse(nuolaida, nuolaidaDec)
            nuolaidaDec = Math.Round(nuolaidaDec, sumosTikslumas, MidpointRounding.AwayFromZero)

            ' The product is rounded again because two rounded factors can have twice as many
            ' decimals.
            sumaBePVM = kainaDec * kiekisDec
            sumaBePVM = Math.Round(sumaBePVM, sumosTikslumas, MidpointRounding.AwayFromZero)
            currentEilute.Cells(4).Value = sumaBePVM

            'priklausomai nuo nuolaidos tipo T reikia tikrinti kaip skaičiuoti eilutės nuolaidą
            If DataGridView2.Columns.Contains("colNuolaida") = True Then
                If checkProcentineNuolaida.Checked = True Then
                    currentEilute.Cells(6).Value = Math.Round(sumaBePVM - (sumaBePVM * nuolaidaDec / 100), sumosTikslumas, MidpointRounding.AwayFromZero)
                Else
                    currentEilute.Cells(6).Value = sumaBePVM - nuolaidaDec

                End If
            End If
        Else
            'paskaičiuojam visas eilutes
            For Each dgvEilute As DataGridViewRow In DataGridView2.Rows
                If dgvEilute.IsNewRow = False Then
                    Try
                        ' Convert.ToString turns an empty cell into an empty string instead of
                        ' throwing, so each value of a row is read independently here.
                        kaina = Replace(Convert.ToString(dgvEilute.Cells(2).Value), ".", ",")
                        kiekis = Replace(Convert.ToString(dgvEilute.Cells(3).Value), ".", ",")
                        nuolaida = Replace(Convert.ToString(dgvEilute.Cells(5).Value), ".", ",")
                    Catch ex As Exception
                    End Try
                    Dim kainaDecT As Decimal
                    Dim kiekisDecT As Decimal
                    Dim nuolaidaDecT As Decimal
                    Decimal.TryParse(kaina, kainaDecT)
                    kainaDecT = Math.Round(kainaDecT, sumosTikslumas, MidpointRounding.AwayFromZero)
                    Decimal.TryParse(kiekis, kiekisDecT)
                    kiekisDecT = Math.Round(kiekisDecT, sumosTikslumas, MidpointRounding.AwayFromZero)
                    Decimal.TryParse(nuolaida, nuolaidaDecT)
                    nuolaidaDecT = Math.Round(nuolaidaDecT, sumosTikslumas, MidpointRounding.AwayFromZero)
                    Dim suma As Decimal = kainaDecT * kiekisDecT
                    suma = Math.Round(suma, sumosTikslumas, MidpointRounding.AwayFromZero)
                    dgvEilute.Cells(4).Value = suma

                    If DataGridView2.Columns.Contains("colNuolaida") = True Then
                        If checkProcentineNuolaida.Checked = True Then
                            dgvEilute.Cells(6).Value = Math.Round(suma - (suma * nuolaidaDecT / 100), sumosTikslumas, MidpointRounding.AwayFromZero)
                        Else
                            dgvEilute.Cells(6).Value = suma - nuolaidaDecT
                        End If
                    End If


                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs after each finished cell edit: that row's sums first, then the totals that depend on
    ''' them.
    ''' </summary>
    Private Sub DataGridView2_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellEndEdit
        paskaiciuotiDataGridSumas(e)
        uzkrautiSumas()


    End Sub

    ''' <summary>
    ''' Takes the series and number from columns 0 and 1 of the first selected list row and opens it
    ''' for editing or viewing. With no selection nothing happens.
    ''' </summary>
    Private Sub perduotiEilute(Optional arRedagavimui As Boolean = False)
        If DataGridView1.SelectedRows.Count = 0 Then Return
        Dim selIndx As Integer = DataGridView1.SelectedRows(0).Index
        Dim selSerija As String = DataGridView1.Item(0, selIndx).Value
        Dim selNumeris As String = DataGridView1.Item(1, selIndx).Value
        If arRedagavimui = True Then
            uzkrautiTabRedagavimui(selSerija, selNumeris)
        Else
            uzkrautiTabPerziurai(selSerija, selNumeris)
        End If
    End Sub
    Private Sub btnRedaguoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedaguoti.Click
        perduotiEilute(True)
    End Sub

    ''' <summary>
    ''' Shows perziurosKontestinisMeniu under the button; its items decide between viewing, copying
    ''' and PDF.
    ''' </summary>
    Private Sub btnPerziureti_Click(sender As Object, e As EventArgs) Handles btnPerziureti.Click
        perziurosKontestinisMeniu.Show(btnPerziureti, 0, btnPerziureti.Height)
    End Sub

    ''' <summary>
    ''' Loads the chosen invoice into the editor and locks it. Setting the mode to "Peržiūrėti"
    ''' makes the save button generate a PDF from the loaded data instead of writing to the
    ''' database.
    ''' </summary>
    Friend Sub uzkrautiTabPerziurai(ByVal pasirinktosFakturosSerija As String, ByVal pasirinktosFakturosNumeris As String)
        tabcontrolFakturos.SelectTab(1)
        tabNaujas.Text = "Peržiūrėti"
        btnIrasytiGaveja.Text = "Generuoti PDF"
        uzpildytiFakturosDuomenimis(pasirinktosFakturosSerija, pasirinktosFakturosNumeris)
        uzkrautiSumas()
        txtFakturosNumeris.ReadOnly = True
        txtFakturosSerija.ReadOnly = True
        dateFakturos.Enabled = False
        dateApmokejimo.Enabled = False
        checkKreditine.AutoCheck = False
        txtValiuta.ReadOnly = True
        txtPVMProcentas.ReadOnly = True
        cmbNuolaida.Enabled = False
        checkProcentineNuolaida.AutoCheck = False
        txtNuolaidosDydis.ReadOnly = True
        DataGridView2.ReadOnly = True
        btnPasirinktiGaveja.Enabled = False
        disableEnableGavejoLaukeliai(False)
        cmbTikslumas.Refresh()
        cmbTikslumas.CausesValidation = True
        cmbTikslumas.Enabled = False
        checkApmoketa.AutoCheck = False
        checkAtvirkstinisPVM.AutoCheck = False
        checkIsankstine.AutoCheck = False
        If Not EinamaImone.arPvmMoketojas Then
            nePvmMoketojasNustatymai()
        End If


    End Sub

    ''' <summary>
    ''' Loads the chosen invoice and unlocks it for changes, but series and number stay read-only
    ''' because they are the key used to load and delete an invoice.
    ''' </summary>
    Friend Sub uzkrautiTabRedagavimui(ByVal pasirinktosFakturosSerija As String, ByVal pasirinktosFakturosNumeris As String)
        tabcontrolFakturos.SelectTab(1)
        tabNaujas.Text = "Redaguoti"
        btnIrasytiGaveja.Text = "Atnaujinti"
        uzpildytiFakturosDuomenimis(pasirinktosFakturosSerija, pasirinktosFakturosNumeris)
        uzkrautiSumas()
        txtFakturosNumeris.ReadOnly = True
        txtFakturosSerija.ReadOnly = True
        dateFakturos.Enabled = True
        dateApmokejimo.Enabled = True
        checkKreditine.AutoCheck = True
        txtValiuta.ReadOnly = False
        txtPVMProcentas.ReadOnly = False
        cmbNuolaida.Enabled = True
        checkProcentineNuolaida.AutoCheck = True
        txtNuolaidosDydis.ReadOnly = False
        DataGridView2.ReadOnly = False
        If Not EinamaImone.arPvmMoketojas Then
            nePvmMoketojasNustatymai()
        End If
        btnPasirinktiGaveja.Enabled = True
        disableEnableGavejoLaukeliai(True)
        cmbTikslumas.Refresh()
        cmbTikslumas.CausesValidation = True
        cmbTikslumas.Enabled = True
        checkAtvirkstinisPVM.AutoCheck = True
        checkIsankstine.AutoCheck = True
        checkApmoketa.AutoCheck = True

    End Sub
    ''' <summary>
    ''' Turns the invoice already loaded in edit mode into a new one: mode "Nauja", today's dates,
    ''' unpaid, and the next series and number, while the lines, recipient and other values are
    ''' kept.
    ''' </summary>
    Friend Sub uzkrautiTabPagalEsama()
        tabNaujas.Text = "Nauja"
        btnIrasytiGaveja.Text = "Įrašyti"
        dateFakturos.Value = Today
        dateApmokejimo.Value = Today
        txtFakturosNumeris.ReadOnly = False
        txtFakturosSerija.ReadOnly = False
        checkApmoketa.Checked = False
        uzkrautiSerijaIrNumeri()
    End Sub
    ''' <summary>
    ''' Fills the editor from the invoice row returned by Faktura as an array whose positions are
    ''' fixed: 0 series, 1 number, 2 recipient code, 3 and 4 dates, 5 paid, 6 notes, 10 credit, 11
    ''' currency, 13 VAT, 14 invoice discount, 15 its percent flag, 16 precision, 17 prepaid, 18
    ''' reverse VAT. The recipient and the item lines are then loaded, and the line sums are
    ''' recomputed.
    ''' </summary>
    Friend Sub uzpildytiFakturosDuomenimis(ByVal pasirinktosFakturosSerija As String, ByVal pasirinktosFakturosNumeris As String)
        ' Rows left in the grid, such as those of an invoice just saved, are cleared first, as in
        ' isvalytiLaukelius.
        DataGridView2.DataSource = Nothing
        DataGridView2.Rows.Clear()
        Dim fakt As New Faktura
        Dim gautasMasyvas() As Object

        gautasMasyvas = fakt.gautiFakturaPagalSerijaIrNumeri(pasirinktosFakturosSerija, pasirinktosFakturosNumeris)
        txtFakturosSerija.Text = gautasMasyvas(0).ToString
        txtFakturosNumeris.Text = gautasMasyvas(1).ToString
        Dim gavejoKodas As String = gautasMasyvas(2).ToString
        dateFakturos.Value = CDate(gautasMasyvas(3).ToString)
        dateApmokejimo.Value = CDate(gautasMasyvas(4).ToString)
        If gautasMasyvas(5).ToString = "1" Then
            checkApmoketa.Checked = True
        Else
            checkApmoketa.Checked = False
        End If
        txtPastabos.Text = gautasMasyvas(6).ToString
        If gautasMasyvas(10).ToString = "1" Then
            checkKreditine.Checked = True
        Else
            checkKreditine.Checked = False
        End If
        txtValiuta.Text = gautasMasyvas(11).ToString
        Dim faktTikslumas As Integer
        ' A precision that cannot be read ends loading here with a message, leaving the fields set
        ' so far filled and the rest as they were.
        Try
            faktTikslumas = Integer.Parse(gautasMasyvas(16))
        Catch ex As Exception
            MessageBox.Show("Nepataisoma klaida apdorojant faktūros tikslumo laukelį.", "Klaida", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        cmbTikslumas.Text = faktTikslumas.ToString
        Dim arIsankstine As Integer
        Try
            arIsankstine = Integer.Parse(gautasMasyvas(17))
        Catch ex As Exception
            MessageBox.Show("Nepataisoma klaida apdorojant faktūros arisankstine laukelį.", "Klaida", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        If arIsankstine = 1 Then
            checkIsankstine.Checked = True
        Else
            checkIsankstine.Checked = False
        End If
        Dim arAtvirkstinisPVM As Integer
        Try
            arAtvirkstinisPVM = Integer.Parse(gautasMasyvas(18))
        Catch ex As Exception
            MessageBox.Show("Nepataisoma klaida apdorojant faktūros aratvirkstinispvm laukelį.", "Klaida", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        If arAtvirkstinisPVM = 1 Then
            checkAtvirkstinisPVM.Checked = True
        Else
            checkAtvirkstinisPVM.Checked = False
        End If

        ' VAT is stored scaled, so 2100 with precision 2 shows as 21.
        txtPVMProcentas.Text = (gautasMasyvas(13) / 10 ^ faktTikslumas).ToString

        Dim nuolaidaAtvaizduota As Boolean = False
        ' Any non-zero invoice discount selects mode 2. The index is set before the amount because
        ' the change handler writes "0" into the amount box, which the next lines then overwrite.
        If Not gautasMasyvas(14).ToString = "0" Then
            nuolaidaAtvaizduota = True
            cmbNuolaida.SelectedIndex = 2
            txtNuolaidosDydis.Visible = True
            checkProcentineNuolaida.Visible = True
            ' The stored discount is unscaled the same way as VAT, e.g. 1000 at precision 2 gives
            ' 10.
            txtNuolaidosDydis.Text = Decimal.Parse(gautasMasyvas(14) / 10 ^ faktTikslumas).ToString
            'visų SF nuolaida yra tik proc arba konkrečia suma. Jei nuolaida konkreti suma - gausim klaidą.
            If gautasMasyvas(15) = "1" Then
                checkProcentineNuolaida.Checked = True
            Else
                checkProcentineNuolaida.Checked = False
            End If
        Else
            cmbNuolaida.SelectedIndex = 0
            txtNuolaidosDydis.Visible = False
            txtNuolaidosDydis.Text = ""
            checkProcentineNuolaida.Visible = False
            checkProcentineNuolaida.Checked = False
        End If

        ' The box is shown only for a VAT-payer company when field 12 of the invoice is "0".
        checkArPvmSf.Visible = (gautasMasyvas(12).ToString = "0" And EinamaImone.arPvmMoketojas)

        Dim gav As New Gavejas
        Dim gavej As Object()
        ' The recipient array from Gavejas is read by position 0 to 11, with position 9 holding
        ' "1" for a natural person.
        gavej = gav.gautiGavejaPagalKoda(gavejoKodas)
        txtGPavadinimas.Text = gavej(0).ToString
        txtGKodas.Text = gavej(1).ToString
        txtGPvm.Text = gavej(2).ToString
        txtGAdresas.Text = gavej(3).ToString
        txtGBankas.Text = gavej(4).ToString
        txtGBankokodas.Text = gavej(5).ToString
        txtGBankosask.Text = gavej(6).ToString
        txtGTelefonas.Text = gavej(7).ToString
        txtGElpastas.Text = gavej(8).ToString
        If gavej(9) = "1" Then
            checkGavejasFizinis.Checked = True
        Else
            checkGavejasFizinis.Checked = False
        End If

        txtGGavo.Text = gavej(10).ToString
        txtGPareigos.Text = gavej(11).ToString

        Dim ds As DataSet = fakt.gautiFakturosDetalizacijaPagalSerijaIrNumeri(gautasMasyvas(0).ToString, gautasMasyvas(1).ToString)

        ' With automatic columns off, the designer's columns are bound by DataPropertyName, so
        ' names 2, 3 and 5 must match the expression texts the detail query returns as column
        ' names.
        DataGridView2.AutoGenerateColumns = False
        'Mapping'as kai yra integer T nuolaidosTipas nuolaidos apskaičiavimui visoje sąskaitoje. Turi reikštis procentinei ar konkrečiai sumai.
        DataGridView2.Columns(0).DataPropertyName = "pavadinimas"
        DataGridView2.Columns(1).DataPropertyName = "matavimovnt"
        DataGridView2.Columns(2).DataPropertyName = "kaina/(POWER(10,tikslumas)/1.0)"
        DataGridView2.Columns(3).DataPropertyName = "kiekis/(POWER(10,tikslumas)/1.0)"
        DataGridView2.Columns(4).DataPropertyName = "suma"

        ' apskaičiuojam ar yra nuolaida kokioje nors eilutėje 'eil.N.' bei ar ji procentinė ar konkreti suma.   
        'SVARBU!!! dabar yra vienas nuolaidos tipas visuose faktūros įrašuose. Jei toliau bus laikoma, kad negali būti vieno tipo nuolaidos eilutėje, kito visoje sąskaitoje,
        'šito block'o nebereikia.
        If nuolaidaAtvaizduota = False Then

            ' Only when there is no invoice discount: the first detail row with a non-zero field 4
            ' switches to line-discount mode, which adds columns 5 and 6 through the change
            ' handler, and takes the percent flag from that row's field 5. If none has one, mode 0
            ' is kept.
            For Each eilute As DataRow In ds.Tables(0).Rows

                If Not eilute(4).ToString = "0" Then
                    cmbNuolaida.SelectedIndex = 1
                    cmbNuolaida.CausesValidation = True
                    DataGridView2.Columns(5).DataPropertyName = "nuolaidaeilutei/(POWER(10,tikslumas)/1.0)"
                    If eilute(5).ToString = "1" Then
                        checkProcentineNuolaida.Checked = True
                    Else
                        checkProcentineNuolaida.Checked = False
                    End If
                    Exit For
                Else
                    cmbNuolaida.SelectedIndex = 0
                    cmbNuolaida.CausesValidation = True
                End If
            Next

        End If

        ' Formats are set before binding and read the precision written to cmbTikslumas above.
        nustatytiDatagridTiksluma()

        DataGridView2.DataSource = ds.Tables(0).DefaultView

        ' Perskaičiuojam eilučių ir faktūros sumas
        Dim arBuvoNuolaida As Boolean = False
        If DataGridView2.Columns.Contains("colNuolaida") = True Then
            arBuvoNuolaida = True
        End If
        For Each eilute As DataGridViewRow In DataGridView2.Rows
            ' Line sums are recomputed from the bound price and quantity, e.g. 2.5 × 4 = 10, and
            ' with a 10 percent line discount column 6 gets 9; a fixed discount is subtracted
            ' without rounding.
            eilute.Cells(4).Value = eilute.Cells(2).Value * eilute.Cells(3).Value
            If arBuvoNuolaida = True Then
                'priklausomai nuo nuolaidos tipo T reikia tikrinti kaip skaičiuoti eilutės nuolaidą
                If checkProcentineNuolaida.Checked = True Then
                    eilute.Cells(6).Value = Math.Round(eilute.Cells(4).Value - (eilute.Cells(4).Value * eilute.Cells(5).Value / 100), faktTikslumas, MidpointRounding.AwayFromZero)
                Else
                    eilute.Cells(6).Value = eilute.Cells(4).Value - eilute.Cells(5).Value
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Applies "N" plus the precision and a zero empty value to price, quantity and sum, and to the
    ''' two discount columns when they exist; precision 3 gives N3 and "0,000". cmbTikslumas.Text
    ''' must hold a whole number for CInt.
    ''' </summary>
    Private Sub nustatytiDatagridTiksluma()
        DataGridView2.Columns(2).DefaultCellStyle.Format = "N" + cmbTikslumas.Text
        DataGridView2.Columns(2).DefaultCellStyle.NullValue = "0," + String.Join("", Enumerable.Repeat("0", CInt(cmbTikslumas.Text)))
        DataGridView2.Columns(3).DefaultCellStyle.Format = "N" + cmbTikslumas.Text
        DataGridView2.Columns(3).DefaultCellStyle.NullValue = "0," + String.Join("", Enumerable.Repeat("0", CInt(cmbTikslumas.Text)))
        DataGridView2.Columns(4).DefaultCellStyle.Format = "N" + cmbTikslumas.Text
        DataGridView2.Columns(4).DefaultCellStyle.NullValue = "0," + String.Join("", Enumerable.Repeat("0", CInt(cmbTikslumas.Text)))

        If DataGridView2.Columns.Contains("colNuolaida") = True Then
            DataGridView2.Columns(5).DefaultCellStyle.Format = "N" + cmbTikslumas.Text
            DataGridView2.Columns(5).DefaultCellStyle.NullValue = "0," + String.Join("", Enumerable.Repeat("0", CInt(cmbTikslumas.Text)))
            DataGridView2.Columns(6).DefaultCellStyle.Format = "N" + cmbTikslumas.Text
            DataGridView2.Columns(6).DefaultCellStyle.NullValue = "0," + String.Join("", Enumerable.Repeat("0", CInt(cmbTikslumas.Text)))
        End If

    End Sub

    Private Sub btnIsvalyti_Click(sender As Object, e As EventArgs) Handles btnIsvalyti.Click
        isvalytiLaukelius()

    End Sub

    ''' <summary>
    ''' Switching percent and fixed discount changes every line's discounted sum, so all rows and
    ''' then the totals are recomputed.
    ''' </summary>
    Private Sub checkProcentineNuolaida_CheckedChanged(sender As Object, e As EventArgs) Handles checkProcentineNuolaida.CheckedChanged
        paskaiciuotiDataGridSumas()
        uzkrautiSumas()
    End Sub

    ''' <summary>
    ''' Deletes the first selected invoice by series and number after a yes/no question, and reloads
    ''' the list only when deletion succeeds.
    ''' </summary>
    Private Sub btnIstrinti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIstrinti.Click
        If DataGridView1.SelectedRows.Count = 0 Then Return
        Dim selIndx As Integer = DataGridView1.SelectedRows(0).Index
        Dim selSerija As String = DataGridView1.Item(0, selIndx).Value
        Dim selNumeris As String = DataGridView1.Item(1, selIndx).Value
        If MessageBox.Show("Ar tikrai norite ištrint faktūrą " & selSerija & " " & selNumeris & "?", "Patvirtinkite", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            Dim fakt As New Faktura
            If fakt.trintiPagalSerijaIrNumeri(selSerija, selNumeris) Then
                MessageBox.Show("Faktūra ištrinta.")
                If uzkrautiFakturas() Then formatuotiStulpelius()
            Else
                MessageBox.Show("Klaida trinant faktūrą!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Totals are refreshed when the invoice discount box has passed validation, not on each
    ''' keystroke.
    ''' </summary>
    Private Sub txtNuolaidosDydis_Validated(sender As Object, e As EventArgs) Handles txtNuolaidosDydis.Validated
        uzkrautiSumas()
    End Sub


    ''' <summary>
    ''' New lines start with a discount of "0" in line-discount mode, so the line math does not meet
    ''' an empty value.
    ''' </summary>
    Private Sub DataGridView2_DefaultValuesNeeded(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridView2.DefaultValuesNeeded
        If e.Row.DataGridView.Columns.Contains("colNuolaida") Then
            e.Row.Cells("colNuolaida").Value = "0"
        End If
    End Sub

    ''' <summary>
    ''' Handling DataError replaces the grid's default error dialog with a hint that decimals take a
    ''' comma.
    ''' </summary>
    Private Sub DataGridView2_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView2.DataError
        MessageBox.Show("Netinkamas skaičiaus formatas. Sveikąją skaičiaus dalį nuo dešimtainės atskirkite kableliu!")
    End Sub

    ''' <summary>
    ''' Every list column, including those created by binding in uzkrautiFakturas, gets String as
    ''' its value type.
    ''' </summary>
    Private Sub DataGridView1_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridView1.ColumnAdded
        e.Column.ValueType = GetType(System.String)
    End Sub

    Private Sub Fakturos_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    End Sub


    ''' <summary>
    ''' Changing precision reformats the line columns only; sums are recomputed at the next edit or
    ''' discount change.
    ''' </summary>
    Private Sub cmbTikslumas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTikslumas.SelectedIndexChanged
        nustatytiDatagridTiksluma()

    End Sub

    Private Sub PeržiūrėtiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PeržiūrėtiToolStripMenuItem.Click
        perduotiEilute()
    End Sub

    Private Sub NaujaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NaujaToolStripMenuItem.Click
        kurtiNaujaFaktura()
    End Sub

    ''' <summary>
    ''' Only a left double-click opens the row for viewing.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        'Reagavimui į pelės dvigubą click'ą.
        If e.Button = MouseButtons.Left Then
            perduotiEilute()
        End If

    End Sub

    ''' <summary>
    ''' Loads the selected invoice for editing and then turns it into a new invoice with the next
    ''' number, making a copy.
    ''' </summary>
    Private Sub PagalPažymėtąToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PagalPažymėtąToolStripMenuItem.Click
        perduotiEilute(True)
        uzkrautiTabPagalEsama()
    End Sub

    ''' <summary>
    ''' perduotiEilute puts the editor in "Peržiūrėti" mode, so the following call renders the PDF.
    ''' Without a selected row the second call still runs in whatever mode the editor already has.
    ''' </summary>
    Private Sub GeneruotiPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeneruotiPDFToolStripMenuItem.Click
        perduotiEilute()
        gautiFakturosDuomenisIsFormos()

    End Sub

    ''' <summary>
    ''' The labels switch between personal and company wording; the same text boxes hold the data
    ''' either way.
    ''' </summary>
    Private Sub checkGavejasFizinis_CheckedChanged(sender As Object, e As EventArgs) Handles checkGavejasFizinis.CheckedChanged
        If checkGavejasFizinis.Checked = True Then
            lblImonesKodas.Text = "Asmens kodas"
            lblPavadinimas.Text = "Vardas Pavardė"

        Else
            lblImonesKodas.Text = "Įmonės kodas"
            lblPavadinimas.Text = "Pavadinimas"
        End If
    End Sub

    ''' <summary>
    ''' Prepaid and credit exclude each other: checking one unchecks the other, and that unchecking
    ''' does not trigger a further change.
    ''' </summary>
    Private Sub checkIsankstine_CheckStateChanged(sender As Object, e As EventArgs) Handles checkIsankstine.CheckStateChanged
        If checkIsankstine.Checked = True Then
            checkKreditine.Checked = False
        End If
    End Sub

    Private Sub checkKreditine_CheckedChanged(sender As Object, e As EventArgs) Handles checkKreditine.CheckedChanged
        If checkKreditine.Checked = True Then
            checkIsankstine.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' A changed VAT percent is applied to the totals once the box passes validation.
    ''' </summary>
    Private Sub txtPVMProcentas_Validated(sender As Object, e As EventArgs) Handles txtPVMProcentas.Validated
        uzkrautiSumas()
    End Sub
End Class
