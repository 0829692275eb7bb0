' Shows the current company's invoices in two grids, read from SQLite: those dated in the current
' month and those not yet paid. Table names and the VAT-payer flag come from EinamaImone, so the
' SQL text and the number of columns depend on that company. Each reload fills both grids, then
' labels their columns, then clears their selections; this runs on Load, on every activation, on
' the refresh menu and after an invoice is marked paid. Double-clicks, toolbar buttons and one
' shared context menu read the series (column 0) and number (column 1) of the selected row and
' pass them to the Fakturos form to view, edit, generate or copy. Clicking in one grid clears the
' other's selection, so these actions find a selected row in only one grid.
Imports System.Data.SQLite
Imports System.Windows.Forms

Public Class Form1

    ''' <summary>
    ''' Empty path settings get the desktop folder, and Save stores it, so the default is written
    ''' once and later invoice and iSAF saving always has a folder.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        If My.Settings.FakturuSaugojimoKelias = "" Then
            My.Settings.FakturuSaugojimoKelias = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            My.Settings.Save()
        End If

        If My.Settings.iSAFFailoKelias = "" Then
            My.Settings.iSAFFailoKelias = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            My.Settings.Save()
        End If

        ' The company name is added to the title only here, so later reloads do not add it again.
        Me.Text = Me.Text & ". Dirbama su " & EinamaImone.pavadinimas
        uzkrautiPagrindinesFormosFakturas()
        isvalytiDataGridPasirinkimus()
    End Sub

    ''' <summary>
    ''' Loading has to come before formatting because the formatting methods set columns by
    ''' position, and those columns exist only once a table is bound. If formatting ran first, its
    ''' exception would be swallowed and the headers would stay unset.
    ''' </summary>
    Private Sub uzkrautiPagrindinesFormosFakturas()
        Dim dabar As Date = DateTime.Now
        ' Element 0 becomes the month part of the LIKE pattern, so it must have the same width as
        ' the month in the stored dates for any row to match.
        Dim menuoNuliai As String() = Faktura2016.Helper.padWithZero(dabar.Month, 0)
        uzkrautiSioMenesioFakturas(dabar.Year.ToString, menuoNuliai(0))
        formatuotiSioMenesioFakturuStulpelius()
        uzkrautiNeapmoketasFakturas()
        formatuotiNeapmoketuFakturuStulpelius()
    End Sub

    ''' <summary>
    ''' Indexes follow the SELECT order: 0 series, 1 number, 2 invoice date, 3 due date, 4 recipient
    ''' name, then the amounts. VAT payers get 8 columns and others 6. Any exception, such as
    ''' missing columns after a failed load, is swallowed and the headers stay as generated.
    ''' </summary>
    Private Sub formatuotiNeapmoketuFakturuStulpelius()
        Try
            neapmoketosFakturosDataGrid.Columns.Item(0).HeaderText = "Serija"
            neapmoketosFakturosDataGrid.Columns.Item(1).HeaderText = "Numeris"
            neapmoketosFakturosDataGrid.Columns.Item(2).HeaderText = "Data"
            neapmoketosFakturosDataGrid.Columns.Item(3).HeaderText = "Apmokėti iki"
            neapmoketosFakturosDataGrid.Columns.Item(4).HeaderText = "Pavadinimas"

            ' This branch must match the query branch in uzkrautiNeapmoketasFakturas. Otherwise
            ' columns 6 and 7 would be referenced in a 6-column grid.
            If EinamaImone.arPvmMoketojas Then
                neapmoketosFakturosDataGrid.Columns.Item(5).HeaderText = "Suma be PVM"
                neapmoketosFakturosDataGrid.Columns.Item(6).HeaderText = "PVM"
                neapmoketosFakturosDataGrid.Columns.Item(7).HeaderText = "Suma su PVM"
                neapmoketosFakturosDataGrid.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' "N2" shows grouped digits with exactly two decimals in the current culture,
                ' whatever the stored precision.
                neapmoketosFakturosDataGrid.Columns.Item(5).DefaultCellStyle.Format = "N2"
                neapmoketosFakturosDataGrid.Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                neapmoketosFakturosDataGrid.Columns.Item(6).DefaultCellStyle.Format = "N2"
                neapmoketosFakturosDataGrid.Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                neapmoketosFakturosDataGrid.Columns.Item(7).DefaultCellStyle.Format = "N2"
            Else
                neapmoketosFakturosDataGrid.Columns.Item(5).HeaderText = "Suma"
                neapmoketosFakturosDataGrid.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                neapmoketosFakturosDataGrid.Columns.Item(5).DefaultCellStyle.Format = "N2"
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless opening, querying or binding throws; on failure the grid keeps its
    ''' previous data source. Callers in this form ignore the result.
    ''' </summary>
    Private Function uzkrautiNeapmoketasFakturas() As Boolean
        uzkrautiNeapmoketasFakturas = True

        ' The adapter copies the rows into the DataSet, so the grid keeps working after this Using
        ' closes the connection.
        Using cnn As New SQLiteConnection(My.Settings.connectionString)
            Try
                cnn.Open()
                Dim query As String = ""
                If EinamaImone.arPvmMoketojas Then
                    ' Amounts are stored as integers scaled by 10^tikslumas. Dividing by
                    ' POWER(10,tikslumas)/1.0 rescales them, and the 1.0 keeps the division real:
                    ' 12345 with tikslumas 2 gives 12345/100.0 = 123.45. arapmoketa=0 keeps unpaid
                    ' rows, and the earliest due date comes first.
                    query = "SELECT " & EinamaImone.fakturuLentele & ".serija, " & EinamaImone.fakturuLentele & ".numeris, " & EinamaImone.fakturuLentele & ".saskaitosdata, " & EinamaImone.fakturuLentele & ".apmokejimodata, " & EinamaImone.gavejuLentele & ".pavadinimas, " & EinamaImone.fakturuLentele & ".sumabepvm/(POWER(10,tikslumas)/1.0) AS sumabepvm, " & EinamaImone.fakturuLentele & ".pvm/(POWER(10,tikslumas)/1.0) AS pvmsuma, " & EinamaImone.fakturuLentele & ".sumasupvm/(POWER(10,tikslumas)/1.0) AS sumasupvm FROM " & EinamaImone.fakturuLentele & " INNER JOIN " & EinamaImone.gavejuLentele & " ON " & EinamaImone.fakturuLentele & ".pirkejas=" & EinamaImone.gavejuLentele & ".kodas WHERE arapmoketa=0 ORDER BY " & EinamaImone.fakturuLentele & ".apmokejimodata ASC"
                Else
                    ' Non-VAT-payer variant: only the net amount column, so the grid has 6
                    ' columns.
                    query = "SELECT " & EinamaImone.fakturuLentele & ".serija, " & EinamaImone.fakturuLentele & ".numeris, " & EinamaImone.fakturuLentele & ".saskaitosdata, " & EinamaImone.fakturuLentele & ".apmokejimodata, " & EinamaImone.gavejuLentele & ".pavadinimas, " & EinamaImone.fakturuLentele & ".sumabepvm/(POWER(10,tikslumas)/1.0) AS sumabepvm FROM " & EinamaImone.fakturuLentele & " INNER JOIN " & EinamaImone.gavejuLentele & " ON " & EinamaImone.fakturuLentele & ".pirkejas=" & EinamaImone.gavejuLentele & ".kodas WHERE arapmoketa=0 ORDER BY " & EinamaImone.fakturuLentele & ".apmokejimodata ASC"
                End If
                Dim ds As DataSet = New DataSet()
                Using da As New SQLiteDataAdapter(query, cnn)
                    da.Fill(ds)
                    ' The grid's columns come from this table in SELECT order, which the
                    ' formatting methods address by position.
                    neapmoketosFakturosDataGrid.DataSource = ds.Tables(0).DefaultView
                End Using
            Catch ex As Exception
                uzkrautiNeapmoketasFakturas = False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Same shape as the unpaid query, but the rows are chosen by invoice date within one year and
    ''' month rather than by payment state.
    ''' </summary>
    Private Function uzkrautiSioMenesioFakturas(metai As String, menuo As String) As Boolean
        uzkrautiSioMenesioFakturas = True

        Using cnn As New SQLiteConnection(My.Settings.connectionString)
            Try
                cnn.Open()
                Dim query As String = ""
                If EinamaImone.arPvmMoketojas Then
                    query = "SELECT " & EinamaImone.fakturuLentele & ".serija, " & EinamaImone.fakturuLentele & ".numeris, " & EinamaImone.fakturuLentele & ".saskaitosdata, " & EinamaImone.fakturuLentele & ".apmokejimodata, " & EinamaImone.gavejuLentele & ".pavadinimas, " & EinamaImone.fakturuLentele & ".sumabepvm/(POWER(10,tikslumas)/1.0) AS sumabepvm, " & EinamaImone.fakturuLentele & ".pvm/(POWER(10,tikslumas)/1.0) AS pvmsuma, " & EinamaImone.fakturuLentele & ".sumasupvm/(POWER(10,tikslumas)/1.0) AS sumasupvm FROM " & EinamaImone.fakturuLentele & " INNER JOIN " & EinamaImone.gavejuLentele & " ON " & EinamaImone.fakturuLentele & ".pirkejas=" & EinamaImone.gavejuLentele & ".kodas WHERE saskaitosdata LIKE @laikotarpis ORDER BY " & EinamaImone.fakturuLentele & ".saskaitosdata DESC"
                Else
                    query = "SELECT " & EinamaImone.fakturuLentele & ".serija, " & EinamaImone.fakturuLentele & ".numeris, " & EinamaImone.fakturuLentele & ".saskaitosdata, " & EinamaImone.fakturuLentele & ".apmokejimodata, " & EinamaImone.gavejuLentele & ".pavadinimas, " & EinamaImone.fakturuLentele & ".sumabepvm/(POWER(10,tikslumas)/1.0) AS sumabepvm FROM " & EinamaImone.fakturuLentele & " INNER JOIN " & EinamaImone.gavejuLentele & " ON " & EinamaImone.fakturuLentele & ".pirkejas=" & EinamaImone.gavejuLentele & ".kodas WHERE saskaitosdata LIKE @laikotarpis ORDER BY " & EinamaImone.fakturuLentele & ".saskaitosdata DESC"
                End If
                Dim ds As DataSet = New DataSet()
                Using da As New SQLiteDataAdapter(query, cnn)
                    ' Each "_" matches exactly one character, so "yyyy-MM-__" matches only
                    ' ten-character values such as "yyyy-MM-07". A value with a time part or a
                    ' one-digit day does not match. The value is bound as a parameter, not
                    ' concatenated.
                    da.SelectCommand.Parameters.AddWithValue("@laikotarpis", metai & "-" & menuo & "-__")
                    da.Fill(ds)
                    ' Newest invoices come first because of saskaitosdata DESC.
                    sioMenesioFakturosDataGrid.DataSource = ds.Tables(0).DefaultView
                End Using
            Catch ex As Exception
                uzkrautiSioMenesioFakturas = False
            End Try
        End Using
    End Function

    Private Sub formatuotiSioMenesioFakturuStulpelius()
        Try
            sioMenesioFakturosDataGrid.Columns(0).HeaderText = "Serija"
            sioMenesioFakturosDataGrid.Columns(1).HeaderText = "Numeris"
            sioMenesioFakturosDataGrid.Columns(2).HeaderText = "Data"
            sioMenesioFakturosDataGrid.Columns(3).HeaderText = "Apmokėti iki"
            sioMenesioFakturosDataGrid.Columns(4).HeaderText = "Pavadinimas"

            If EinamaImone.arPvmMoketojas Then
                sioMenesioFakturosDataGrid.Columns.Item(5).HeaderText = "Suma be PVM"
                sioMenesioFakturosDataGrid.Columns.Item(6).HeaderText = "PVM"
                sioMenesioFakturosDataGrid.Columns.Item(7).HeaderText = "Suma su PVM"
                sioMenesioFakturosDataGrid.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                sioMenesioFakturosDataGrid.Columns.Item(5).DefaultCellStyle.Format = "N2"
                sioMenesioFakturosDataGrid.Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                sioMenesioFakturosDataGrid.Columns.Item(6).DefaultCellStyle.Format = "N2"
                sioMenesioFakturosDataGrid.Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                sioMenesioFakturosDataGrid.Columns.Item(7).DefaultCellStyle.Format = "N2"
            Else
                sioMenesioFakturosDataGrid.Columns.Item(5).HeaderText = "Suma"
                sioMenesioFakturosDataGrid.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                sioMenesioFakturosDataGrid.Columns.Item(5).DefaultCellStyle.Format = "N2"
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows the default instance modelessly; clicking again on an open window does not open a
    ''' second one.
    ''' </summary>
    Private Sub ApieToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApieToolStripMenuItem.Click
        Apie.Show()
    End Sub

    Private Sub NustatymaiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NustatymaiToolStripMenuItem.Click
        ' Modal; when it closes this form is activated again, and its Activated handler reloads
        ' both grids.
        Nustatymai.ShowDialog()
    End Sub

    Private Sub GeneruotiFaktūrąToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub SąrašasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SąrašasToolStripMenuItem.Click
        ' The caller code is set before Show so the Gavejai form already has it when it opens.
        Gavejai.kasIskviete = 0
        Gavejai.Show()
    End Sub


    ''' <summary>
    ''' If a Fakturos window is already open, the first one is brought to the front instead of
    ''' showing the default instance again.
    ''' </summary>
    Private Sub SąrašasToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SąrašasToolStripMenuItem1.Click
        Dim openForms = Application.OpenForms.OfType(Of Fakturos)()
        If openForms.Count() = 0 Then
            Fakturos.Show()
        Else
            openForms.FirstOrDefault().Activate()
        End If
    End Sub

    ''' <summary>
    ''' Same reload-then-clear sequence as Load, run on demand.
    ''' </summary>
    Private Sub AtnaujintiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtnaujintiToolStripMenuItem.Click
        uzkrautiPagrindinesFormosFakturas()
        isvalytiDataGridPasirinkimus()
    End Sub

    ''' <summary>
    ''' Uses the selected row rather than e.RowIndex, and reacts to any mouse button; with nothing
    ''' selected it does nothing and gives no message.
    ''' </summary>
    Private Sub sioMenesioFakturosDataGrid_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles sioMenesioFakturosDataGrid.CellMouseDoubleClick
        If sioMenesioFakturosDataGrid.SelectedRows.Count = 0 Then Return
        Dim rowIndex As Integer = sioMenesioFakturosDataGrid.SelectedRows.Item(0).Index

        Dim pasirinktosFakturosSerija = CStr(sioMenesioFakturosDataGrid.Item(0, rowIndex).Value)
        Dim pasirinktosFakturosNumeris = CStr(sioMenesioFakturosDataGrid.Item(1, rowIndex).Value)

        atidarytiFakturosLangaPerziurai(pasirinktosFakturosSerija, pasirinktosFakturosNumeris)
    End Sub

    ''' <summary>
    ''' Only the left button opens the invoice; the right button is left to the context-menu
    ''' handlers.
    ''' </summary>
    Private Sub neapmoketosFakturosDataGrid_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles neapmoketosFakturosDataGrid.CellMouseDoubleClick
        If e.Button = MouseButtons.Left Then
            atidarytiPasirinktaFakt(neapmoketosFakturosDataGrid)
        End If
    End Sub

    ''' <summary>
    ''' With no selected row, SelectedRows.Item(0) throws ArgumentOutOfRangeException, which is
    ''' turned into a message; other exceptions propagate. redagavimui picks the edit view instead
    ''' of the read-only view.
    ''' </summary>
    Private Sub atidarytiPasirinktaFakt(ByRef datagrid As DataGridView, Optional redagavimui As Boolean = False)
        Try
            Dim rowIndex As Integer = datagrid.SelectedRows.Item(0).Index
            Dim pasirinktosFakturosSerija = CStr(datagrid.Item(0, rowIndex).Value)
            Dim pasirinktosFakturosNumeris = CStr(datagrid.Item(1, rowIndex).Value)

            If Not redagavimui Then
                atidarytiFakturosLangaPerziurai(pasirinktosFakturosSerija, pasirinktosFakturosNumeris)
            Else
                atidarytiFakturosLangaRedagavimui(pasirinktosFakturosSerija, pasirinktosFakturosNumeris)
            End If
        Catch ex As ArgumentOutOfRangeException
            MessageBox.Show("Nepasirinkta nei viena eilutė!")
        End Try

    End Sub

    ''' <summary>
    ''' Prepares and shows the Fakturos window first, so the edit tab loads into a visible form.
    ''' </summary>
    Private Sub atidarytiFakturosLangaRedagavimui(pasirinktosFakturosSerija As String, pasirinktosFakturosNumeris As String)
        paruostiFakturosLanga()
        Fakturos.uzkrautiTabRedagavimui(pasirinktosFakturosSerija, pasirinktosFakturosNumeris)
        Fakturos.Focus()
    End Sub

    ''' <summary>
    ''' New invoice: same preparation as paruostiFakturosLanga, then kurtiNaujaFaktura starts a
    ''' blank invoice.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Helper.gautiFakturosForma(Fakturos)
        Fakturos.tabcontrolFakturos.SelectTab(1)
        Fakturos.Show()
        Fakturos.kurtiNaujaFaktura()
    End Sub

    ''' <summary>
    ''' Clearing the other grid keeps a selection in only one grid, which the toolbar and menu
    ''' actions rely on.
    ''' </summary>
    Private Sub sioMenesioFakturosDataGrid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles sioMenesioFakturosDataGrid.CellMouseClick
        neapmoketosFakturosDataGrid.ClearSelection()
    End Sub

    Private Sub neapmoketosFakturosDataGrid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles neapmoketosFakturosDataGrid.CellMouseClick
        sioMenesioFakturosDataGrid.ClearSelection()
    End Sub

    ''' <summary>
    ''' Read-only counterpart of atidarytiFakturosLangaRedagavimui; both share
    ''' paruostiFakturosLanga.
    ''' </summary>
    Private Sub atidarytiFakturosLangaPerziurai(pasirinktosFakturosSerija As String, pasirinktosFakturosNumeris As String)
        paruostiFakturosLanga()
        Fakturos.uzkrautiTabPerziurai(pasirinktosFakturosSerija, pasirinktosFakturosNumeris)
        Fakturos.Focus()
    End Sub

    ''' <summary>
    ''' Tab 1 is selected before Show, so the window opens on that tab.
    ''' </summary>
    Private Sub paruostiFakturosLanga()
        Helper.gautiFakturosForma(Fakturos)
        Fakturos.tabcontrolFakturos.SelectTab(1)
        Fakturos.Show()
    End Sub

    ''' <summary>
    ''' Process.Start opens the configured path with its associated program; any exception shows one
    ''' generic message.
    ''' </summary>
    Private Sub VartotojoVadovasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VartotojoVadovasToolStripMenuItem.Click
        Dim path As String = My.Settings.vartotojoVadovoKelias
        Try
            System.Diagnostics.Process.Start(path)
        Catch ex As Exception
            MessageBox.Show("Klaida atidarant vartotojo vadovą!")
        End Try
    End Sub

    ''' <summary>
    ''' Reading rowIndex first makes a missing selection throw here, before atidarytiPasirinktaFakt
    ''' can catch it itself. That throw is the signal to try the month grid. The unpaid grid wins
    ''' when both grids have a selection; with neither, a message is shown and nothing is generated.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Try
            Dim rowIndex As Integer = neapmoketosFakturosDataGrid.SelectedRows.Item(0).Index
            atidarytiPasirinktaFakt(neapmoketosFakturosDataGrid)
            Fakturos.gautiFakturosDuomenisIsFormos()
        Catch ex As ArgumentOutOfRangeException
            Try
                Dim rowIndex As Integer = sioMenesioFakturosDataGrid.SelectedRows.Item(0).Index
                atidarytiPasirinktaFakt(sioMenesioFakturosDataGrid)
                Fakturos.gautiFakturosDuomenisIsFormos()
            Catch exc As ArgumentOutOfRangeException
                MessageBox.Show("Nepasirinkta nei viena eilutė!")
                Return
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Runs after MouseDown has selected the row under the cursor. The menu opens at the cursor's
    ''' screen position, and its items act on the selected row.
    ''' </summary>
    Private Sub neapmoketosFakturosDataGrid_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles neapmoketosFakturosDataGrid.CellMouseUp
        sioMenesioFakturosDataGrid.ClearSelection()
        If e.Button = MouseButtons.Right Then
            form1ContextMenu.Show(Control.MousePosition.X, Control.MousePosition.Y)
        End If
    End Sub

    ''' <summary>
    ''' Right-click does not select a row by default, so it is selected here so menu commands act on
    ''' the clicked row. HitTest gives RowIndex -1 for headers and empty space, and then the
    ''' selection is left as it was.
    ''' </summary>
    Private Sub neapmoketosFakturosDataGrid_MouseDown(sender As Object, e As MouseEventArgs) Handles neapmoketosFakturosDataGrid.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim hti As DataGridView.HitTestInfo = neapmoketosFakturosDataGrid.HitTest(e.X, e.Y)

            If hti.RowIndex <> -1 Then
                neapmoketosFakturosDataGrid.ClearSelection()
                neapmoketosFakturosDataGrid.Rows(hti.RowIndex).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected row of the grid the menu was raised from, in read-only mode.
    ''' </summary>
    Private Sub menuPerziureti_Click(sender As Object, e As EventArgs) Handles menuPerziureti.Click
        Dim datagrid As DataGridView = gautiMeniuIskvietusiDatagrid(DirectCast(sender, ToolStripItem))
        atidarytiPasirinktaFakt(datagrid, False)
    End Sub

    ''' <summary>
    ''' Mirrors the unpaid grid's handler so both grids share one context menu.
    ''' </summary>
    Private Sub sioMenesioFakturosDataGrid_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles sioMenesioFakturosDataGrid.CellMouseUp
        neapmoketosFakturosDataGrid.ClearSelection()
        If e.Button = MouseButtons.Right Then
            form1ContextMenu.Show(Control.MousePosition.X, Control.MousePosition.Y)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the unpaid grid's right-click row selection.
    ''' </summary>
    Private Sub sioMenesioFakturosDataGrid_MouseDown(sender As Object, e As MouseEventArgs) Handles sioMenesioFakturosDataGrid.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim hti As DataGridView.HitTestInfo = sioMenesioFakturosDataGrid.HitTest(e.X, e.Y)

            If hti.RowIndex <> -1 Then
                sioMenesioFakturosDataGrid.ClearSelection()
                sioMenesioFakturosDataGrid.Rows(hti.RowIndex).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as menuPerziureti_Click but opens the edit view.
    ''' </summary>
    Private Sub menuRedaguoti_Click(sender As Object, e As EventArgs) Handles menuRedaguoti.Click
        Dim datagrid As DataGridView = gautiMeniuIskvietusiDatagrid(DirectCast(sender, ToolStripItem))
        atidarytiPasirinktaFakt(datagrid, True)
    End Sub

    ''' <summary>
    ''' The ?. operators give Nothing when the item or its owner is missing, and DirectCast of
    ''' Nothing stays Nothing. DirectCast throws if the owner is not a ContextMenuStrip or the
    ''' source is not a DataGridView.
    ''' </summary>
    Private Function gautiMeniuIskvietusiDatagrid(ByRef sender As ToolStripItem) As DataGridView
        Dim cms As ContextMenuStrip = DirectCast(sender?.Owner, ContextMenuStrip)
        Return DirectCast(cms?.SourceControl, DataGridView)
    End Function

    Private Sub menuGeneruoti_Click(sender As Object, e As EventArgs) Handles menuGeneruoti.Click
        Dim datagrid As DataGridView = gautiMeniuIskvietusiDatagrid(DirectCast(sender, ToolStripItem))
        ' If no row is selected, the message is shown inside atidarytiPasirinktaFakt and nothing
        ' is generated.
        atidarytiPasirinktaFakt(datagrid, False)
        ' Generation is guarded by the same selection test, so it does not run after the no-row
        ' message.
        If datagrid.SelectedRows.Count <> 0 Then Fakturos.gautiFakturosDuomenisIsFormos()
    End Sub

    ''' <summary>
    ''' Marks the selected invoice as paid, then reloads so it drops out of the unpaid grid. Any
    ''' exception, including having no selected row or no source grid, shows the same message and
    ''' skips the reload.
    ''' </summary>
    Private Sub ApmokėtaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApmokėtaToolStripMenuItem.Click
        Try
            Dim datagrid As DataGridView = gautiMeniuIskvietusiDatagrid(DirectCast(sender, ToolStripItem))
            Dim rowIndex As Integer = datagrid.SelectedRows.Item(0).Index
            Dim pasirinktosFakturosSerija = CStr(datagrid.Item(0, rowIndex).Value)
            Dim pasirinktosFakturosNumeris = CStr(datagrid.Item(1, rowIndex).Value)
            Dim pazymeta As New Faktura

            ' True is passed as the paid state; the result decides which message is shown.
            If pazymeta.pazymetiKaipApmoketaPagalSerijaIrNumeri(pasirinktosFakturosSerija, pasirinktosFakturosNumeris, True) Then
                MessageBox.Show("Faktūra " & pasirinktosFakturosSerija & " " & pasirinktosFakturosNumeris & " pažymėta kaip apmokėta.")
            Else
                MessageBox.Show("Klaida pažymint faktūrą kaip apmokėtą!")
            End If

            uzkrautiPagrindinesFormosFakturas()
            isvalytiDataGridPasirinkimus()

        Catch ex As Exception
            MessageBox.Show("Nepažymėta nei viena eilutė!")
        End Try
    End Sub

    ''' <summary>
    ''' Run after each reload so neither grid keeps a selection that toolbar or menu actions would
    ''' act on.
    ''' </summary>
    Private Sub isvalytiDataGridPasirinkimus()
        sioMenesioFakturosDataGrid.ClearSelection()
        neapmoketosFakturosDataGrid.ClearSelection()
    End Sub

    ''' <summary>
    ''' Opens the selected invoice in edit mode, then uzkrautiTabPagalEsama uses it as the basis for
    ''' a new one; nothing happens after the no-row message.
    ''' </summary>
    Private Sub NaujaPagalPažymėtąToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NaujaPagalPažymėtąToolStripMenuItem.Click
        Dim datagrid As DataGridView = gautiMeniuIskvietusiDatagrid(DirectCast(sender, ToolStripItem))
        atidarytiPasirinktaFakt(datagrid, True)
        If datagrid.SelectedRows.Count <> 0 Then Fakturos.uzkrautiTabPagalEsama()
    End Sub

    ''' <summary>
    ''' Every return to this window, for example from the Fakturos form, reloads both grids so new
    ''' or edited invoices appear. It also drops any selection the user had.
    ''' </summary>
    Private Sub Form1_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        uzkrautiPagrindinesFormosFakturas()
        isvalytiDataGridPasirinkimus()
    End Sub

    ''' <summary>
    ''' Only the first line of the response is read as the version text and compared exactly with
    ''' Application.ProductVersion. Any difference, even an older number, counts as an update.
    ''' Network errors, or a null line from an empty body, end in the catch message.
    ''' </summary>
    Private Sub TikrintiArYraAtnaujinimųToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TikrintiArYraAtnaujinimųToolStripMenuItem.Click
        Try
            Dim request As System.Net.HttpWebRequest
            request = System.Net.WebRequest.Create(My.Settings.atnaujinimuAdresas)
            Dim response As System.Net.HttpWebResponse
            response = request.GetResponse()
            Dim sr As System.IO.StreamReader = New System.IO.StreamReader(response.GetResponseStream())
            Dim versija As String = sr.ReadLine()
            ' Closing frees the connection; unclosed responses block the next checks.
            response.Close()

            Dim senaVersija As String = Application.ProductVersion

            If versija.Equals(senaVersija) Then
                MessageBox.Show("Atnaujinimų nėra.")
            Else
                ' Ask whether to open the program's page
                Dim result As DialogResult =
                MessageBox.Show("Eiti į programos puslapį?",
                                "Nauja versija prieinama",
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Information)

                ' Take action based on which button you click
                If result = DialogResult.No Then ' No

                Else ' Yes
                    ' Yes opens the program's page in the default browser; No does nothing.
                    System.Diagnostics.Process.Start("https://updates.example/pvm-saskaitu-fakturu-israsymo-programa-faktura-2015/")
                End If
            End If
        Catch
            MessageBox.Show("Klaida tikrinant ar yra nauja versija.")
        End Try
    End Sub

    ''' <summary>
    ''' A new instance on each click, so several iSAF windows can be open at once.
    ''' </summary>
    Private Sub GeneruotiISAFRegistrąToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeneruotiISAFRegistrąToolStripMenuItem.Click
        Dim isafForma As New iSAFForma()
        isafForma.Show()
    End Sub

    ''' <summary>
    ''' Closing the main window ends the whole application, including any other open forms.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub
End Class
