' Lists recipients from the SQLite table named by EinamaImone.gavejuLentele in a grid, and uses a
' second tab to add or edit one recipient. The second tab's caption, "Naujas" or "Redaguoti",
' holds the mode. The new and edit buttons set it, and the clear and save handlers read it to
' decide whether to clear the code and whether to insert or update. Rows are identified by the
' code in grid column 1, which is passed to Gavejas for lookup and delete. A selected recipient
' can also be copied into an open Fakturos form, and every save or delete reloads the grid.
Imports System.Data.SQLite
Imports System.Windows.Forms
Public Class Gavejai
    Public Shared kasIskviete As Integer = 0
    Private Sub Gavejai_Load(sender As Object, e As EventArgs) Handles Me.Load
        uzkrauti()
    End Sub
    ''' <summary>
    ''' Columns are formatted only after a successful load, because formatting indexes Columns(0)
    ''' and Columns(1), which exist only once data is bound.
    ''' </summary>
    Private Sub uzkrauti()
        If Not uzkrautiGavejus() Then
            MessageBox.Show("Klaida skaitant iš gavėjų lentelės!")
        Else
            formatuotiStulpelius()
        End If
    End Sub
    ''' <summary>
    ''' Any exception while opening, querying or filling gives False, and the Using block disposes
    ''' the connection either way. On failure the grid keeps its previous data source.
    ''' </summary>
    Private Function uzkrautiGavejus() As Boolean
        Dim pavyko As Boolean = True
        Using PrisijungimasPrieDB As New SQLiteConnection(My.Settings.connectionString)
            Try
                PrisijungimasPrieDB.Open()
                Dim uzklausa As String
                ' Sorting by name keeps the grid alphabetical, and the column order fixes index 0
                ' as name and index 1 as code.
                uzklausa = "SELECT pavadinimas, kodas FROM " & EinamaImone.gavejuLentele & " ORDER BY pavadinimas"
                Dim ds As New DataSet
                Using da As New SQLiteDataAdapter(uzklausa, PrisijungimasPrieDB)
                    da.Fill(ds)
                    ' The edit, delete and copy handlers all read the recipient's code from column
                    ' 1 of this binding.
                    DataGridView1.DataSource = ds.Tables(0).DefaultView
                End Using
            Catch ex As Exception
                pavyko = False
            End Try
        End Using
        Return pavyko
    End Function
    Private Sub formatuotiStulpelius()
        DataGridView1.Columns(0).HeaderText = "Pavadinimas"
        DataGridView1.Columns(0).Width = 270

        DataGridView1.Columns(1).HeaderText = "Kodas"
        DataGridView1.Columns(1).Width = 150
    End Sub


    Private Sub btnNaujasGavejas_Click(sender As Object, e As EventArgs) Handles btnNaujasGavejas.Click
        ' The caption set next is the mode flag that the save and clear handlers read.
        TabControl1.SelectTab(1)
        tabNaujas.Text = "Naujas"
        isvalytiLaukelius()
        ' The code is editable only for a new recipient, because edit mode uses it as the lookup
        ' key and locks it.
        txtGKodas.ReadOnly = False
    End Sub
    ''' <summary>
    ''' Each required field gets or loses its error icon on its own, so both errors can show at
    ''' once. The result is False if either field is blank after trimming. As a side effect, an
    ''' empty salutation combo falls back to its first item.
    ''' </summary>
    Private Function validuojam() As Boolean
        Dim visasOK As Boolean = True
        If txtGKodas.Text.Trim() = "" Then
            ErrorProvider1.SetError(txtGKodas, "Nurodykite įmonės kodą!")
            visasOK = False
        Else
            ErrorProvider1.SetError(txtGKodas, "")
        End If
        If txtGPavadinimas.Text.Trim() = "" Then
            ErrorProvider1.SetError(txtGPavadinimas, "Nurodykite įmonės pavadinimą!")
            visasOK = False
        Else
            ErrorProvider1.SetError(txtGPavadinimas, "")
        End If
        If cmbKaipVadinti.Text.Trim() = "" Then
            cmbKaipVadinti.SelectedIndex = 0
        End If
        Return visasOK
    End Function
    Private Sub btnIrasytiGaveja_Click(sender As Object, e As EventArgs) Handles btnIrasytiGaveja.Click
        If validuojam() = False Then
            MessageBox.Show("Užpildykite visus privalomus laukelius!")
            Exit Sub
        End If
        ' Every text field is trimmed except the combo value.
        Dim gavejas As New Gavejas(txtGPavadinimas.Text.Trim(), txtGKodas.Text.Trim(), txtGPvm.Text.Trim(), txtGAdresas.Text.Trim(), txtGBankas.Text.Trim(), txtGBankokodas.Text.Trim(), txtGBankosask.Text.Trim(), txtGTelefonas.Text.Trim(), txtGElpastas.Text.Trim(), checkArFizinis.Checked, txtGGavo.Text.Trim(), txtGPareigos.Text.Trim(), cmbKaipVadinti.Text)
        If tabNaujas.Text = "Naujas" Then
            ' A failed insert stops here and leaves the edit tab open. The result of atnaujinti
            ' below is not checked.
            If Not gavejas.iterptiIDB Then
                MessageBox.Show("Klaida įterpiant gavėją į duomenų bazę!")
                Exit Sub
            End If
        End If
        If tabNaujas.Text = "Redaguoti" Then
            gavejas.atnaujinti()
        End If
        uzkrauti()
        TabControl1.SelectTab(0)
    End Sub

    ''' <summary>
    ''' These Validating handlers only refresh the error icons. They never set e.Cancel, so focus
    ''' can still leave the field.
    ''' </summary>
    Private Sub txtGPavadinimas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtGPavadinimas.Validating
        validuojam()
    End Sub

    Private Sub txtGKodas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtGKodas.Validating
        validuojam()
    End Sub


    Private Sub btnRedaguoti_Click(sender As Object, e As EventArgs) Handles btnRedaguoti.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MessageBox.Show("Nepasirinkta nei viena eilutė!")
            Exit Sub
        End If

        Dim eilutesIndeksas As Integer = DataGridView1.SelectedRows(0).Index
        Dim pagalKoda As String = DataGridView1.Item(1, eilutesIndeksas).Value
        Dim gavejas As New Gavejas
        ' info is read by position: 0 to 8 are text fields, 9 is the natural-person flag, 10 and
        ' 11 are receiver and position, and 12 is the salutation.
        Dim info As Object() = gavejas.gautiGavejaPagalKoda(pagalKoda)

        txtGPavadinimas.Text = info(0).ToString()
        txtGKodas.Text = info(1).ToString()
        txtGPvm.Text = info(2).ToString()
        txtGAdresas.Text = info(3).ToString()
        txtGBankas.Text = info(4).ToString()
        txtGBankokodas.Text = info(5).ToString()
        txtGBankosask.Text = info(6).ToString()
        txtGTelefonas.Text = info(7).ToString()
        txtGElpastas.Text = info(8).ToString()
        ' Only the value "1" marks a natural person, and any other value leaves the box unchecked.
        If info(9) = "1" Then
            checkArFizinis.Checked = True
        Else
            checkArFizinis.Checked = False
        End If
        txtGGavo.Text = info(10).ToString()
        txtGPareigos.Text = info(11).ToString()
        cmbKaipVadinti.Text = info(12).ToString()

        TabControl1.SelectTab(1)
        ' The caption is set after the field values, so the clear handler will now keep the locked
        ' code.
        tabNaujas.Text = "Redaguoti"
        txtGKodas.ReadOnly = True
    End Sub

    Private Sub btnIsvalyti_Click(sender As Object, e As EventArgs) Handles btnIsvalyti.Click
        isvalytiLaukelius()
    End Sub
    Private Sub isvalytiLaukelius()
        txtGPavadinimas.Text = ""
        ' In edit mode the code is kept, because it is the record's key and the field is
        ' read-only.
        If tabNaujas.Text = "Naujas" Then
            txtGKodas.Text = ""
        End If
        txtGPvm.Text = ""
        txtGAdresas.Text = ""
        txtGBankas.Text = ""
        txtGBankokodas.Text = ""
        txtGBankosask.Text = ""
        txtGTelefonas.Text = ""
        txtGElpastas.Text = ""
        checkArFizinis.Checked = False
        txtGGavo.Text = ""
        txtGPareigos.Text = ""
        ' Validation is run again so the error icons match the emptied fields. The salutation
        ' combo is not cleared.
        validuojam()
    End Sub

    Private Sub btnUzpildytiPagalGaveja_Click(sender As Object, e As EventArgs) Handles btnUzpildytiPagalGaveja.Click
        Dim eilutesIndeksas As Integer
        Try
            ' With no row selected, SelectedRows(0) throws ArgumentOutOfRangeException, which is
            ' used here instead of checking Count.
            eilutesIndeksas = DataGridView1.SelectedRows(0).Index
        Catch ex As ArgumentOutOfRangeException
            MessageBox.Show("Nepasirinkta nei viena eilutė!")
            Exit Sub
        End Try

        Dim pagalKoda As String = DataGridView1.Item(1, eilutesIndeksas).Value
        Dim gavejas As New Gavejas
        Dim info As Object() = gavejas.gautiGavejaPagalKoda(pagalKoda)
        ' Only the first open Fakturos form is filled. If none is open, nothing happens and no
        ' message is shown. The salutation, info(12), is not copied.
        Dim fakturos = Application.OpenForms.OfType(Of Fakturos)()
        If fakturos.FirstOrDefault IsNot Nothing Then
            With fakturos.FirstOrDefault
                .txtGPavadinimas.Text = info(0).ToString()
                .txtGKodas.Text = info(1).ToString()
                .txtGPvm.Text = info(2).ToString()
                .txtGAdresas.Text = info(3).ToString()
                .txtGBankas.Text = info(4).ToString()
                .txtGBankokodas.Text = info(5).ToString()
                .txtGBankosask.Text = info(6).ToString()
                .txtGTelefonas.Text = info(7).ToString()
                .txtGElpastas.Text = info(8).ToString()
                If info(9) = "1" Then
                    .checkGavejasFizinis.Checked = True
                Else
                    .checkGavejasFizinis.Checked = False
                End If
                .txtGGavo.Text = info(10).ToString()
                .txtGPareigos.Text = info(11).ToString()

            End With
        End If

    End Sub

    Private Sub btnIstrinti_Click(sender As Object, e As EventArgs) Handles btnIstrinti.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MessageBox.Show("Nepasirinkta nei viena eilutė!")
            Exit Sub
        End If
        Dim eilutesIndeksas As Integer = DataGridView1.SelectedRows(0).Index
        Dim pagalKoda As String = DataGridView1.Item(1, eilutesIndeksas).Value
        Dim gavejas As New Gavejas
        ' The grid reloads even when the delete fails.
        If Not gavejas.trintiPagalKoda(pagalKoda) Then
            MessageBox.Show("Klaida trinant gavėją!")
        End If
        uzkrauti()
    End Sub

    Private Sub checkArFizinis_CheckedChanged(sender As Object, e As EventArgs) Handles checkArFizinis.CheckedChanged
        If checkArFizinis.Checked Then
            lblImonesKodas.Text = "Asmens kodas"
            lblPavadinimas.Text = "Vardas Pavardė"
        Else
            lblImonesKodas.Text = "Įmonės kodas"
            lblPavadinimas.Text = "Pavadinimas"
        End If
        ' For a natural person with no code yet, the name without spaces is used as the code. For
        ' example, "Jonas Jonaitis" gives "JonasJonaitis".
        If checkArFizinis.Checked And txtGKodas.Text.Trim() = "" Then
            Dim vardas As String = txtGPavadinimas.Text.Replace(" ", "")
            txtGKodas.Text = vardas
        End If

    End Sub


End Class
