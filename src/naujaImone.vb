' A form that collects a new company's details, checks them, stores the company and creates its
' tables. validuojam runs on each Validating event of the code, name and naming fields, and again
' when OK is pressed. A successful Imone insert sets EinamaImone's code and table names, and only
' then is initLenteles called. The form closes only when both the insert and the table creation
' succeed. Otherwise it stays open after showing a message.
Imports System.ComponentModel

Public Class NaujaImone

    Private Sub btnAtsaukti_Click(sender As Object, e As EventArgs) Handles btnAtsaukti.Click
        Close()
    End Sub

    Private Sub txtKodas_Validating(sender As Object, e As CancelEventArgs) Handles txtKodas.Validating
        validuojam()
    End Sub

    ''' <summary>
    ''' Returns False if the code or the name is blank after trimming. Each check either sets or
    ''' clears its own ErrorProvider message, so a stale error disappears once the field is filled.
    ''' </summary>
    Private Function validuojam() As Boolean
        Dim ok As Boolean = True

        'kodas
        If txtKodas.Text.Trim = "" Then
            ErrorProvider1.SetError(txtKodas, "Nurodykite įmonės kodą!")
            ok = False
        Else
            ErrorProvider1.SetError(txtKodas, "")
        End If

        'pavadinimas
        If txtPavadinimas.Text.Trim = "" Then
            ErrorProvider1.SetError(txtPavadinimas, "Nurodykite įmonės pavadinimą!")
            ok = False
        Else
            ErrorProvider1.SetError(txtPavadinimas, "")
        End If

        'kaip vadinti imone
        If cmbKaipVadinti.Text.Trim = "" Then
            cmbKaipVadinti.SelectedIndex = 0
        End If

        Return ok
    End Function

    Private Sub btnGerai_Click(sender As Object, e As EventArgs) Handles btnGerai.Click
        If Not validuojam() Then
            MessageBox.Show("Užpildykite visus privalomus laukelius!")
            Exit Sub
        End If

        Dim kodas As String = txtKodas.Text.Trim
        ' The naming combo text is passed without Trim, unlike the other fields.
        Dim imone As New Imone(txtPavadinimas.Text.Trim, kodas, txtPvmKodas.Text.Trim, txtAdresas.Text.Trim, txtBankas.Text.Trim, txtBankoKodas.Text.Trim, txtBankoSaskaita.Text.Trim, txtTelefonas.Text.Trim, txtElPastas.Text.Trim, checkArFizinis.Checked, txtPasirasantysis.Text.Trim, txtPasirasanciojoPareigos.Text.Trim, cmbKaipVadinti.Text)
        If Not imone.iterptiIDB() Then
            MessageBox.Show("Klaida įterpiant įmonę į duomenų bazę!")
            Exit Sub
        Else
            'Sukuriam lenteles
            EinamaImone.imonesKodas = kodas
            EinamaImone.gavejuLentele = "Gavejai_" & kodas
            EinamaImone.fakturuLentele = "Fakturos_" & kodas
            EinamaImone.fakturuDetalizacijuLentele = "FakturuDetalizacija_" & EinamaImone.imonesKodas
            ' If this step fails, the company row is already inserted and the form stays open.
            If Not initLenteles() Then
                MessageBox.Show("Klaida inicializuojant naujos įmonės lenteles!")
                Exit Sub
            End If

        End If

        Close()
    End Sub

    'Sukuria naujos įmonės gavėjų, faktūrų ir jų detalizacijos lenteles
    Private Function initLenteles() As Boolean
        Dim gav As New Gavejas
        gav.sukurtiImoniuLentele()

        Dim faktu As New Faktura
        faktu.sukurtiFakturuLentele()
        Return faktu.sukurtiDetalizacijuLentele()
    End Function


    Private Sub txtPavadinimas_Validating(sender As Object, e As CancelEventArgs) Handles txtPavadinimas.Validating
        validuojam()
    End Sub

 
    Private Sub checkArFizinis_CheckStateChanged(sender As Object, e As EventArgs) Handles checkArFizinis.CheckStateChanged
        ' Relabels the fields for a natural person (personal code, full name) instead of a
        ' company.
        If checkArFizinis.Checked = True Then
            Label1.Text = "Asmens kodas"
            Label2.Text = "Vardas Pavardė"
            Label12.Text = "Asmuo yra"
        Else
            Label1.Text = "Kodas"
            Label2.Text = "Pavadinimas"
            Label12.Text = "Įmonė yra"
        End If
    End Sub

    Private Sub NaujaImone_Load(sender As Object, e As EventArgs) Handles Me.Load
        cmbKaipVadinti.SelectedIndex = 0 'pardavejas
    End Sub

    Private Sub cmbKaipVadinti_Validating(sender As Object, e As CancelEventArgs) Handles cmbKaipVadinti.Validating
        validuojam()
    End Sub
End Class
