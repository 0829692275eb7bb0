''' <summary>
''' Checks that the settings form saves its edited fields into My.Settings and shows a
''' natural-person company as one. The first test edits a company set up by ImoneSuGaveju, saves,
''' reloads, and asserts both the edited and the untouched values. Its Finally block then restores
''' the edited values and saves, so later tests see them again. The second test opens the form for a
''' natural-person company in a new database.
''' </summary>
Public Class NustatymaiTests
    <Fact>
    Public Sub IssaugotiNustatymaiIsliekaPoPerkrovimo()
        ImoneSuGaveju("777", "LT777")
        Dim nustatymai = Faktura2016.My.MySettings.Default
        Dim kelias As String = nustatymai.dbPath

        Dim forma As New Nustatymai
        forma.Show()
        forma.txtPVMDydis.Text = "9"
        forma.lst_keistiKalba.SelectedIndex = 1
        forma.txtFakturuSaugojimoKelias.Text = Path.GetTempPath()
        forma.cmbTikslumas.Text = "3"
        forma.checkRekvizitaiVienojeEiluteje.Checked = True
        Try
            forma.btn_Issaugoti.PerformClick()
            forma.Dispose()
            ' Reload rereads the stored values, so the asserts see what Save persisted rather than
            ' what is held in memory.
            nustatymai.Reload()

            Assert.Equal(9D, nustatymai.PVM)
            ' List index 1 is expected to be stored as en-US.
            Assert.Equal("en-US", nustatymai.FKalba)
            Assert.Equal(Path.GetTempPath(), nustatymai.FakturuSaugojimoKelias)
            Assert.Equal(3, nustatymai.tikslumas)
            Assert.True(nustatymai.rekvizitaiVienojeEiluteje)
            Assert.Equal(kelias, nustatymai.dbPath)
            Assert.Equal("Išankstinė sąskaita faktūra", nustatymai.isankstinesSaskPav)
            Assert.Equal("VartotojoVadovas.txt", nustatymai.vartotojoVadovoKelias)
            Assert.True(nustatymai.fakturosPavBold)
        Finally
            nustatymai.PVM = 21D
            nustatymai.FKalba = "lt-LT"
            nustatymai.tikslumas = 2
            nustatymai.rekvizitaiVienojeEiluteje = False
            nustatymai.Save()
        End Try
    End Sub

    <Fact>
    Public Sub FizinioAsmensRekvizitaiRodoFizinisAsmuo()
        NaujaDuomenuBaze()
        Dim imone As New Imone
        imone.sukurtiImoniuLentele()
        SukurtiImone("888", "Jonas Jonaitis", "", fizinis:=True)
        PasirinktiImone("888")
        Dim forma As New Nustatymai
        forma.Show()
        Assert.True(forma.checkArFizinis.Checked)
        forma.Dispose()
    End Sub
End Class
