''' <summary>
''' Lets the user choose which company to work with before the main form opens, and on first run
''' asks where the SQLite database file should be kept. The list shows each pair from
''' gautiImoniuSarasa as "Value, Key". pasirinkti reads the key back after the last comma. It then
''' stores that key and the per-company table names in EinamaImone, loads the company's row from
''' Imones and makes sure three columns exist through AlterTable. Finally it shows Form1 and closes
''' this form. The list is rebuilt on load, after the new-company dialog and whenever the form is
''' activated.
''' </summary>
Public Class Login
    Private Sub btnPasirinkti_Click(sender As Object, e As EventArgs) Handles btnPasirinkti.Click
        pasirinkti()
    End Sub
    Private Sub pasirinkti()
        Dim pasirinktaImone As String
        Try
            ' With no selection, SelectedItem is Nothing and ToString throws. The catch turns that
            ' into a message and leaves before any shared state is touched.
            pasirinktaImone = lstImones.SelectedItem.ToString
        Catch ex As NullReferenceException
            MessageBox.Show("Nepasirinkta įmonė!")
            Exit Sub
        End Try
        ' Only the last comma-separated piece is used, so a Value that contains commas still
        ' works. For example, "Alfa, UAB, 123" splits into three parts, and TrimStart turns " 123"
        ' into "123".
        Dim kodas() = pasirinktaImone.Split(",")
        EinamaImone.imonesKodas = kodas(kodas.Length - 1).TrimStart()
        ' These table names are built by appending the key, so every later query against them
        ' depends on the key being read correctly above.
        EinamaImone.gavejuLentele = "Gavejai_" + EinamaImone.imonesKodas
        EinamaImone.fakturuLentele = "Fakturos_" + EinamaImone.imonesKodas
        EinamaImone.fakturuDetalizacijuLentele = "FakturuDetalizacija_" + EinamaImone.imonesKodas

        Using conn As New SQLite.SQLiteConnection(My.Settings.connectionString)
            Try
                conn.Open()
                Dim sqlQueryString = "SELECT * FROM Imones " & _
                                        "WHERE kodas=@kodas"
                Using cmd As New SQLite.SQLiteCommand(sqlQueryString, conn)
                    cmd.Parameters.AddWithValue("@kodas", EinamaImone.imonesKodas)
                    Dim dbReader As SQLite.SQLiteDataReader = cmd.ExecuteReader()
                    If dbReader.HasRows Then
                        While dbReader.Read
                            ' Columns are read by position. Ordinal 1 is skipped and ordinals 0
                            ' and 2 to 12 are taken, so reordering the Imones columns silently
                            ' shifts these fields. If several rows matched, the last one read
                            ' would win.
                            EinamaImone.pavadinimas = dbReader.GetValue(0).ToString()
                            EinamaImone.pvmKodas = dbReader.GetValue(2).ToString()
                            EinamaImone.adresas = dbReader.GetValue(3).ToString()
                            EinamaImone.bankas = dbReader.GetValue(4).ToString()
                            EinamaImone.bankoKodas = dbReader.GetValue(5).ToString()
                            EinamaImone.bankoSaskaita = dbReader.GetValue(6).ToString()
                            EinamaImone.telefonas = dbReader.GetValue(7).ToString()
                            EinamaImone.elPastas = dbReader.GetValue(8).ToString()
                            EinamaImone.arFizinisAsmuo = dbReader.GetValue(9).ToString()
                            EinamaImone.pasirasantysis = dbReader.GetValue(10).ToString()
                            EinamaImone.pareigos = dbReader.GetValue(11).ToString()
                            EinamaImone.kaipVadinti = dbReader.GetValue(12).ToString()
                        End While
                    End If
                End Using
            Catch ex As Exception
                ' Throw rethrows with the original stack trace, and the Using block still disposes
                ' the connection on the way out.
                Throw
            End Try
        End Using

        ' Only a non-empty pvmKodas sets arPvmMoketojas; this line never sets it to False.
        If EinamaImone.pvmKodas <> "" Then
            EinamaImone.arPvmMoketojas = True
        End If

        ' Each of the three column checks runs on its own. A failed add only shows an error, and
        ' Form1 is still opened afterwards.
        If Not AlterTable.patikrintiLaukeliTikslumas() Then
            If Not AlterTable.pridetiLaukeliTikslumas() Then
                MessageBox.Show(
                    "Klaida pridedant laukelį tikslumas. Duomenų bazės atnaujinti nepavyko. Praneškite programos kūrėjui.",
                    "Klaida",
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        If Not AlterTable.patikrintiLaukeliArIsankstine() Then
            If Not AlterTable.pridetiLaukeliArIsankstine() Then
                MessageBox.Show(
                    "Klaida pridedant laukelį arisankstine. Duomenų bazės atnaujinti nepavyko. Praneškite programos kūrėjui.",
                    "Klaida",
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        If Not AlterTable.patikrintiLaukeliArAtvirkstinisPvm() Then
            If Not AlterTable.pridetiLaukeliArAtvirkstinisPvm() Then
                MessageBox.Show(
                    "Klaida pridedant laukelį aratvirkstinispvm. Duomenų bazės atnaujinti nepavyko. Praneškite programos kūrėjui.",
                    "Klaida",
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        Form1.Show()
        Me.Close()
    End Sub
    Private Sub btnNaujaImone_Click(sender As Object, e As EventArgs) Handles btnNaujaImone.Click
        ' ShowDialog blocks until the dialog closes, so the list refresh sees any company just
        ' added.
        NaujaImone.ShowDialog()
        atnaujintiImoniuSarasa()
    End Sub
    Private Sub Login_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.firstRun Then
            pasirinktiDbFailaDialog.FileName = "Faktura.db"
            If pasirinktiDbFailaDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                My.Settings.dbPath = pasirinktiDbFailaDialog.FileName
                ' The connection string points at the chosen file, and "foreign keys=True" asks
                ' SQLite to enforce foreign key constraints on every connection that uses this
                ' setting.
                My.Settings.connectionString = "URI=file:" + My.Settings.dbPath + ";foreign keys=True;"
                My.Settings.firstRun = False
                ' Saving persists firstRun = False, so later starts skip the file dialog and reuse
                ' the stored path.
                My.Settings.Save()
            Else
                MessageBox.Show("Norėdami tęsti, privalote pasirinkti kur saugosite duomenų bazės failą!")
                Application.Exit()
                ' Exit only ends the message loop; without a database there is nothing more to load.
                Exit Sub
            End If
        End If
        Dim tmpImone As New Imone
        ' A missing Imones table is created but the list is not filled here. Activation refreshes
        ' it later.
        If Not tmpImone.arEgzistuojaImoniuLentele Then
            tmpImone.sukurtiImoniuLentele()
        Else
            atnaujintiImoniuSarasa()
        End If
    End Sub
    Private Sub atnaujintiImoniuSarasa()
        ' Clearing first keeps repeated refreshes, from Load, Activated and the new-company
        ' dialog, from duplicating entries.
        lstImones.Items.Clear()
        Dim tmpImone As New Imone
        Dim imoniuSarasas As New List(Of KeyValuePair(Of String, String))
        imoniuSarasas = tmpImone.gautiImoniuSarasa()
        If Not IsNothing(imoniuSarasas) Then
            For Each kvp In imoniuSarasas
                lstImones.Items.Add(kvp.Value + ", " + kvp.Key)
            Next
            ' Preselecting the first entry lets the choose button work without a click.
            lstImones.SelectedIndex = 0
        End If
    End Sub

    Private Sub Login_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        atnaujintiImoniuSarasa()
    End Sub

    Private Sub lstImones_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstImones.MouseDoubleClick
        ' IndexFromPoint returns NoMatches for a double-click on empty space below the items. That
        ' case is ignored rather than acting on whatever was selected before.
        If lstImones.IndexFromPoint(e.Location) <> ListBox.NoMatches Then
            pasirinkti()
        End If
    End Sub
End Class
