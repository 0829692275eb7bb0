Imports System.Data.SQLite
Imports System.Diagnostics

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared steps of the tests: a temporary database of their own, the program's start-up, a
''' company chosen as Login chooses it, and closing the program's message boxes.
''' </summary>
Friend Module Pagalbine
    Private paruosta As Boolean = False

    ''' <summary>
    ''' Points My.Settings.connectionString at a new temporary database file, as Login does.
    ''' </summary>
    Friend Function NaujaDuomenuBaze() As String
        If Not paruosta Then
            ' The program's own start-up.
            Faktura2016.My.MyApplication.paruosti()
            paruosta = True
        End If
        Dim kelias As String = Path.Combine(Path.GetTempPath(), "faktura-test-" & Guid.NewGuid().ToString("N") & ".db")
        Faktura2016.My.MySettings.Default.dbPath = kelias
        Faktura2016.My.MySettings.Default.connectionString = "URI=file:" & kelias & ";foreign keys=True;"
        Return kelias
    End Function

    Friend Function Uzklausa(sql As String) As Object
        Using con As New SQLiteConnection(Faktura2016.My.MySettings.Default.connectionString)
            con.Open()
            Using cmd As New SQLiteCommand(sql, con)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Friend Sub Vykdyti(sql As String)
        Using con As New SQLiteConnection(Faktura2016.My.MySettings.Default.connectionString)
            con.Open()
            Using cmd As New SQLiteCommand(sql, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Friend Function ArYraLentele(pavadinimas As String) As Boolean
        Return CLng(Uzklausa("SELECT COUNT(*) FROM sqlite_master WHERE type='table' AND name='" & pavadinimas & "'")) = 1
    End Function

    ''' <summary>
    ''' A database with the Imones table, the company added through NaujaImone (its three tables
    ''' included) and one recipient, then chosen in Login.
    ''' </summary>
    Friend Sub ImoneSuGaveju(kodas As String, pvmKodas As String, Optional fizinis As Boolean = False)
        NaujaDuomenuBaze()
        Dim imone As New Imone
        imone.sukurtiImoniuLentele()
        SukurtiImone(kodas, "UAB Testas " & kodas, pvmKodas, fizinis)
        Dim gavejas As New Gavejas("UAB Pirkėjas", "300000001", "LT300000001", "Kaunas", "SEB", "70440",
                                   "LT017044000000000001", "+37061111111", "pirkejas@example.lt", False, "Petras Petraitis", "vadybininkas", "Pirkėjas")
        Assert.True(gavejas.iterptiIDB())
        PasirinktiImone(kodas)
    End Sub

    Friend Sub SukurtiImone(kodas As String, pavadinimas As String, pvmKodas As String, Optional fizinis As Boolean = False)
        Dim forma As New NaujaImone
        forma.Show()
        forma.checkArFizinis.Checked = fizinis
        forma.txtKodas.Text = kodas
        forma.txtPavadinimas.Text = pavadinimas
        forma.txtPvmKodas.Text = pvmKodas
        forma.txtAdresas.Text = "Vilnius"
        forma.txtPasirasantysis.Text = "Jonas Jonaitis"
        forma.btnGerai.PerformClick()
        forma.Dispose()
    End Sub

    ''' <summary>
    ''' Chooses the company in Login's list, as a user does. Login opens the main window, which is
    ''' hidden again.
    ''' </summary>
    Friend Sub PasirinktiImone(kodas As String)
        Faktura2016.My.MySettings.Default.firstRun = False
        EinamaImone.arPvmMoketojas = False
        Dim login As New Login
        login.Show()
        Dim eilute = login.lstImones.Items.Cast(Of Object).First(Function(i) i.ToString().EndsWith(", " & kodas))
        login.lstImones.SelectedItem = eilute
        login.btnPasirinkti.PerformClick()
        Faktura2016.My.MyProject.Forms.Form1.Hide()
        login.Dispose()
    End Sub

    ''' <summary>
    ''' Runs the action while a timer closes every message box that it opens, and returns their
    ''' texts.
    ''' </summary>
    Friend Function UzdarantPranesimus(veiksmas As Action) As List(Of String)
        Dim tekstai As New List(Of String)
        Using laikmatis As New Timer With {.Interval = 100}
            AddHandler laikmatis.Tick,
                Sub()
                    For Each forma As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If forma.GetType().Name.Contains("MessageBox") Then
                            Dim laukas = forma.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                            tekstai.Add(If(laukas Is Nothing, forma.Text, CStr(laukas.GetValue(forma))))
                            forma.Close()
                        End If
                    Next
                End Sub
            laikmatis.Start()
            veiksmas()
            laikmatis.Stop()
        End Using
        Return tekstai
    End Function

    Friend Function PdfTekstas(kelias As String) As String
        Dim info As New ProcessStartInfo("pdftotext", "-layout """ & kelias & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using procesas As Process = Process.Start(info)
            Dim tekstas As String = procesas.StandardOutput.ReadToEnd()
            procesas.WaitForExit()
            Return tekstas
        End Using
    End Function
End Module
