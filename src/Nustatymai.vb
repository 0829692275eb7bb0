' Backs a three-tab settings window: the first tab edits stored program settings, the second edits
' the current company's details, and the third edits two text settings for other documents.
' Nustatymai_Load copies stored settings and EinamaImone into the controls. Each save button
' validates its own inputs, writes them back and closes the form or restarts the application. The
' arPerkrauti flag is the state shared between handlers: choosing a new database file sets it, and
' the main save button checks it to decide whether a restart is needed. The logo handlers keep the
' size, alignment and original-size controls enabled only while a logo path is present.
Imports System.IO
Imports PdfSharp

Public Class Nustatymai

    ''' <summary>
    ''' Set only by btnDuomenuBazesFailas_Click and read by btn_Issaugoti_Click, so the restart
    ''' happens only after both a new database file is picked and the main settings are saved.
    ''' </summary>
    Private arPerkrauti As Boolean = False

    Private Sub btn_Issaugoti_Click(sender As Object, e As EventArgs) Handles btn_Issaugoti.Click

        ' The checks run in order and each Exit Sub stops the rest, so settings assigned before a
        ' failed check stay changed in memory but are not saved.
        Dim dVerte As String = txtPVMDydis.Text.Trim

        ' Patikrinti ar PVM skaicius
        If Not IsNumeric(dVerte) Then
            MessageBox.Show("PVM dydis turi būti skaičius!")
            Exit Sub
        Else
            ' IsNumeric has already accepted the trimmed text, so CDec turns input such as "21"
            ' into 21D.
            My.Settings.PVM = CDec(dVerte)
        End If

        ' Nustatyti kalba
        Dim kalbaID As Integer
        kalbaID = lst_keistiKalba.SelectedIndex

        Dim nKalba = ""

        ' Index 2 stores an empty code for the combined Lithuanian/English option; any other
        ' index, including -1 when nothing is selected, falls back to "lt-LT".
        Select Case kalbaID
            Case 0
                nKalba = "lt-LT" ' Lietuviu
            Case 1
                nKalba = "en-US" 'Angliskai
            Case 2
                nKalba = "" ' Lietuviu/Anglu
            Case Else
                nKalba = "lt-LT" 'Lietuviu
        End Select

        My.Settings.FKalba = nKalba

        ' Only an empty box is rejected here, so a text of spaces passes this check.
        If txtFakturuSaugojimoKelias.Text = "" Then
            MessageBox.Show("Nurodykite faktūrų saugojimo kelią!")
            Exit Sub
        Else
            My.Settings.FakturuSaugojimoKelias = txtFakturuSaugojimoKelias.Text
        End If

        My.Settings.LogotipoKelias = txtLogotipoKelias.Text
        My.Settings.dbPath = txtDuomenuBazesFailas.Text
        ' The connection string is rebuilt from the path with foreign key enforcement turned on,
        ' the same way the database file button builds it.
        My.Settings.connectionString = "URI=file:" & My.Settings.dbPath & ";foreign keys=True;"

        ' Tikslumas
        My.Settings.tikslumas = CInt(cmbTikslumas.Text)

        ' Rekvizitu spausdinimas vienoje eiluteje
        My.Settings.rekvizitaiVienojeEiluteje = checkRekvizitaiVienojeEiluteje.Checked

        'Visada spausdinti gaunancioji
        My.Settings.visadaSpausdintiGaunantiji = checkVisadaSpausdintiSaskGavo.Checked

        ' Logotipo lygiavimas
        My.Settings.logotipoLygiavimas = cmbLogoLygiavimas.Text

        ' Logotipo aukstis
        My.Settings.logoAukstis = Convert.ToDouble(numUpDownLogoAukstis.Value)

        ' Logotipo plotis 
        My.Settings.logoPlotis = Convert.ToDouble(numUpDownLogoPlotis.Value)

        ' Originalus logotipo dydis
        My.Settings.originalusLogoDydis = checkOriginalusLogo.Checked

        ' Fakturos pavadinimas bold
        My.Settings.fakturosPavBold = checkFakturosPavBold.Checked

        ' iSAF failo kelias
        My.Settings.iSAFFailoKelias = txtiSAFFailoKelias.Text

        ' Issaugoti nauju
        My.Settings.Save()
        ' Reload reads the values back from the persisted store, so the in-memory settings match
        ' what was just written.
        My.Settings.Reload()

        ' Sriftas
        My.Settings.sriftoDydis = CInt(cmbSriftoDydis.Text)

        ' Perkrauti programa, nes buvo keistas duomenu bazes kelias
        If (arPerkrauti) Then
            MessageBox.Show("Buvo keistas duomenų bazės kelias. Programa persikraus!")
            ' Restart closes and relaunches the application, so Me.Close below runs only when no
            ' restart is needed.
            Application.Restart()
        End If

        Me.Close()

    End Sub

    Private Sub Nustatymai_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'programos nustatymai - yra pirma tabpage
        txtPVMDydis.Text = CStr(My.Settings.PVM)
        lst_keistiKalba.SelectedValue = My.Settings.FKalba

        ' This reverses the mapping used on save: an empty code selects index 2, and an unknown
        ' stored code leaves the selection unchanged.
        Select Case My.Settings.FKalba
            Case "lt-LT"
                lst_keistiKalba.SelectedIndex = 0
            Case "en-US"
                lst_keistiKalba.SelectedIndex = 1
            Case ""
                lst_keistiKalba.SelectedIndex = 2
        End Select

        txtFakturuSaugojimoKelias.Text = My.Settings.FakturuSaugojimoKelias
        ' This must be filled in before the original-size checkbox is set below, because checking
        ' that box runs uzkrautiLogotipoInfo, which opens the image from this text box.
        txtLogotipoKelias.Text = My.Settings.LogotipoKelias
        txtDuomenuBazesFailas.Text = My.Settings.dbPath
        txtiSAFFailoKelias.Text = My.Settings.iSAFFailoKelias

        ' Tikslumas
        cmbTikslumas.Text = CStr(My.Settings.tikslumas)

        'Vienoje eiluteje
        checkRekvizitaiVienojeEiluteje.Checked = My.Settings.rekvizitaiVienojeEiluteje

        'Visada spausdinti 'saskaita gavo' ir pasirasanti
        checkVisadaSpausdintiSaskGavo.Checked = My.Settings.visadaSpausdintiGaunantiji

        ' Logotipo lygiavimas, plotis, aukstis
        cmbLogoLygiavimas.Text = My.Settings.logotipoLygiavimas
        ' NumericUpDown rejects values outside its Minimum to Maximum range, so the stored width
        ' and height must fit the range set on these controls.
        numUpDownLogoPlotis.Value = New Decimal(My.Settings.logoPlotis)
        numUpDownLogoAukstis.Value = New Decimal(My.Settings.logoAukstis)

        ' Nustatyti originalaus logo checkboxa
        If (My.Settings.LogotipoKelias <> "") Then
            ' Nustatyti originalus logotipo dydis
            checkOriginalusLogo.Checked = My.Settings.originalusLogoDydis
        Else
            ' Jei nera logotipo...
            checkOriginalusLogo.Enabled = False
            numUpDownLogoAukstis.Enabled = False
            numUpDownLogoPlotis.Enabled = False
            cmbLogoLygiavimas.Enabled = False
        End If

        ' Nustatyti sriftas
        cmbSriftoDydis.Text = CStr(My.Settings.sriftoDydis)

        ' Faktūros pavadinimas bold
        checkFakturosPavBold.Checked = My.Settings.fakturosPavBold

        ' Imones rekvizitai - yra antra tabpage
        txtPavadinimas.Text = EinamaImone.pavadinimas
        txtPvmKodas.Text = EinamaImone.pvmKodas
        txtAdresas.Text = EinamaImone.adresas
        txtBankas.Text = EinamaImone.bankas
        txtBankoKodas.Text = EinamaImone.bankoKodas
        txtBankoSaskaita.Text = EinamaImone.bankoSaskaita
        txtTelefonas.Text = EinamaImone.telefonas
        txtElPastas.Text = EinamaImone.elPastas
        txtPasirasantysis.Text = EinamaImone.pasirasantysis
        txtPasirasanciojoPareigos.Text = EinamaImone.pareigos
        cmbKaipVadinti.Text = EinamaImone.kaipVadinti
        ' The person flag is stored as text, and only "1" counts as a natural person; setting
        ' Checked also fires checkArFizinis_CheckStateChanged, which relabels the name field.
        checkArFizinis.Checked = (EinamaImone.arFizinisAsmuo = "1")

        ' Kiti - treciam tabpage
        txtIsankstinesSaskPavadinimas.Text = My.Settings.isankstinesSaskPav
        txtAtvirkstinioPVMPastaba.Text = My.Settings.atvirkstinioPVMPastaba

    End Sub

    Private Sub btn_PasirinktiFakturuSaugojimoKelia_Click(sender As Object, e As EventArgs) Handles btn_PasirinktiFakturuSaugojimoKelia.Click
        ' This dialog is shared with btniSAFFailoKelias_Click, so its SelectedPath carries over
        ' from whichever folder was picked last.
        If pasirinktiKatalogaFolderBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFakturuSaugojimoKelias.Text = pasirinktiKatalogaFolderBrowser.SelectedPath
        End If
    End Sub

    Private Sub btnPasirinktiLogotipa_Click(sender As Object, e As EventArgs) Handles btnPasirinktiLogotipa.Click
        If pasirinktiLogotipaDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtLogotipoKelias.Text = pasirinktiLogotipaDialog.FileName
            ' A newly chosen logo re-enables the controls that were disabled on load or by
            ' removing the logo, then fills in its size.
            checkOriginalusLogo.Enabled = True
            numUpDownLogoAukstis.Enabled = True
            numUpDownLogoPlotis.Enabled = True
            cmbLogoLygiavimas.Enabled = True
            uzkrautiLogotipoInfo()
        End If
    End Sub

    Private Sub btnDuomenuBazesFailas_Click(sender As Object, e As EventArgs) Handles btnDuomenuBazesFailas.Click
        ' Suggests a default file name before the dialog opens.
        pasirinktiDbDialog.FileName = "Faktura.db"
        If pasirinktiDbDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Unlike the other fields, the database path and connection string are written to
            ' settings here at once, before the main save button is pressed.
            My.Settings.dbPath = pasirinktiDbDialog.FileName
            My.Settings.connectionString = "URI=file:" & My.Settings.dbPath & ";foreign keys=True;"
            txtDuomenuBazesFailas.Text = pasirinktiDbDialog.FileName
            arPerkrauti = True
        End If
    End Sub

    Private Sub btnIssaugotiRekvizitus_Click(sender As Object, e As EventArgs) Handles btnIssaugotiRekvizitus.Click
        Dim pavadinimas As String = txtPavadinimas.Text.Trim()
        Dim pvmKodas As String = txtPvmKodas.Text.Trim()
        Dim adresas As String = txtAdresas.Text.Trim()
        Dim bankas As String = txtBankas.Text.Trim()
        Dim bankoKodas As String = txtBankoKodas.Text.Trim()
        Dim bankoSaskaita As String = txtBankoSaskaita.Text.Trim()
        Dim telefonas As String = txtTelefonas.Text.Trim()
        Dim elPastas As String = txtElPastas.Text.Trim()
        Dim kaipVadinti As String = cmbKaipVadinti.Text

        Dim arFizinis As Boolean = checkArFizinis.Checked
        Dim pasirasantysis As String = txtPasirasantysis.Text.Trim()
        Dim pasirasanciojoPareigos As String = txtPasirasanciojoPareigos.Text.Trim()

        ' The company code is copied unchanged from EinamaImone, so it cannot be edited on this
        ' tab; only the other fields come from the controls.
        Dim naujaImone As New Imone(pavadinimas, EinamaImone.imonesKodas, pvmKodas, adresas, bankas, bankoKodas, bankoSaskaita, telefonas, elPastas, arFizinis, pasirasantysis, pasirasanciojoPareigos, kaipVadinti)

        ' atnaujinti reports success as a Boolean; on failure the form stays open with the edited
        ' values, and on success the application restarts.
        If Not naujaImone.atnaujinti() Then
            MessageBox.Show("Klaida atnaujinant įmonės rekvizitus!")
            Exit Sub
        Else
            MessageBox.Show("Buvo atnaujinti įmonės rekvizitai. Programa persikraus!")
            Application.Restart()
        End If

    End Sub

    Private Sub btnPasalintiLogotipa_Click(sender As Object, e As EventArgs) Handles btnPasalintiLogotipa.Click
        ' An empty path is what Nustatymai_Load uses to disable the logo controls on the next
        ' open, once this value is saved.
        txtLogotipoKelias.Text = ""
        numUpDownLogoPlotis.Value = 0
        numUpDownLogoPlotis.Enabled = False
        numUpDownLogoAukstis.Value = 0
        numUpDownLogoAukstis.Enabled = False
        cmbLogoLygiavimas.Enabled = False
        checkOriginalusLogo.Checked = False
        checkOriginalusLogo.Enabled = False
    End Sub

    Private Sub checkOriginalusLogo_CheckStateChanged(sender As Object, e As EventArgs) Handles checkOriginalusLogo.CheckStateChanged
        ' When checked, the image's real size replaces any typed values and the size boxes are
        ' locked; unchecking only unlocks them and keeps the last values.
        If checkOriginalusLogo.Checked Then
            uzkrautiLogotipoInfo()
            numUpDownLogoAukstis.Enabled = False
            numUpDownLogoPlotis.Enabled = False
        Else
            numUpDownLogoAukstis.Enabled = True
            numUpDownLogoPlotis.Enabled = True
        End If
    End Sub

    Private Sub uzkrautiLogotipoInfo()
        ' Logotipo info
        Try
            ' The image is opened only to read its size in points and is disposed right away,
            ' before the values are copied into the controls.
            Dim xImg = PdfSharp.Drawing.XImage.FromFile(txtLogotipoKelias.Text)
            Dim aukstis As Double = xImg.PointHeight
            Dim plotis As Double = xImg.PointWidth
            xImg.Dispose()

            ' CStr and Decimal.Parse both use the current culture, so the decimal separator
            ' matches in both directions; a parse failure or a size outside the control's range is
            ' caught below.
            numUpDownLogoAukstis.Value = Decimal.Parse(CStr(aukstis))
            numUpDownLogoPlotis.Value = Decimal.Parse(CStr(plotis))
        Catch ex As Exception
            ' Any failure, such as a missing or unreadable file, only shows a message and leaves
            ' the size controls unchanged.
            MessageBox.Show("Klaida užkraunant logotipo informaciją.")
        End Try
    End Sub

    Private Sub checkArFizinis_CheckStateChanged(sender As Object, e As EventArgs) Handles checkArFizinis.CheckStateChanged
        If checkArFizinis.Checked Then
            ' A natural person is named by first and last name, so the caption changes from
            ' company name to person name.
            lblPavadinimas.Text = "Vardas Pavardė"
        Else
            lblPavadinimas.Text = "Pavadinimas"
        End If
    End Sub

    Private Sub btnIssaugotiKiti_Click(sender As Object, e As EventArgs) Handles btnIssaugotiKiti.Click

        ' Issaugoti isankstines saskaitos pavadinima
        If txtIsankstinesSaskPavadinimas.Text.Trim <> "" Then
            My.Settings.isankstinesSaskPav = txtIsankstinesSaskPavadinimas.Text.Trim()
        Else
            MessageBox.Show("Išankstinės sąskaitos pavadinimas negali būti tuščias")
            Exit Sub
        End If

        ' Issaugoti atvirkstinio PVM pastabas
        My.Settings.atvirkstinioPVMPastaba = txtAtvirkstinioPVMPastaba.Text.Trim()

        ' Save writes every setting currently held in memory, not only the two set by this button.
        My.Settings.Save()
        My.Settings.Reload()
        Me.Close()

    End Sub

    Private Sub btniSAFFailoKelias_Click(sender As Object, e As EventArgs) Handles btniSAFFailoKelias.Click
        ' Reuses the folder dialog from the invoice path button, so it opens at whichever folder
        ' was chosen there most recently.
        If pasirinktiKatalogaFolderBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtiSAFFailoKelias.Text = pasirinktiKatalogaFolderBrowser.SelectedPath
        End If
    End Sub
End Class
