' Builds, stores, reprints and deletes invoices for the company held in EinamaImone. It works with
' SQLite tables whose names come from that object and with a MigraDoc document rendered to PDF.
' The full constructor captures one invoice's buyer data, settings and the grid rows it was typed
' into. irasytiIDB inserts the header and then its lines, atnaujinti rewrites the header and
' replaces the lines, and generuotiPDF lays the same rows out as a PDF, saves it and opens it.
' Prices, quantities, rates and discounts are stored as integers scaled by 10^tikslumas, and the
' save paths and the line query convert with that power. The parameterless constructor serves the
' lookup, table-creation, payment-flag and delete methods, which take series and number as
' arguments instead of reading the fields.
Option Explicit On
Option Infer On

Imports System.Data.SQLite
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports System.IO
Imports SumInWords
Imports System.Globalization
Imports System.Threading

Public Class Faktura

    Private Const KIEKTARPU As Integer = 5

#Region "variables"

    Private pirkejas As String
    Private saskaitosData As Integer
    Private apmokejimoData As Integer
    Private arApmoketa As Boolean
    Private detalizacija As String
    ''' <summary>
    ''' Header totals in the scaled integer form written to the sumabepvm, pvm and sumasupvm
    ''' columns. Only atnaujintiFakturuLentele and irasytiIFakturuLentele set them, just before
    ''' their SQL runs, so they hold nothing meaningful before a save.
    ''' </summary>
    Private sumaBePVM As Integer
    Private pvm As Integer
    Private sumaSuPVM As Integer
    Private arKreditine As Boolean
    Private valiuta As String
    ''' <summary>
    ''' VAT rate scaled like the money amounts. With tikslumas 2, a 21 % rate arrives as 2100, and
    ''' each use divides by 10^(tikslumas+2) to get the fraction 0.21, or by 10^tikslumas to print
    ''' 21.
    ''' </summary>
    Private pvmProcentas As Integer
    Private gPavadinimas As String
    Private gKodas As String
    Private gPVMkodas As String
    Private gAdresas As String
    Private gBankas As String
    Private gBankoKodas As String
    Private gBankoSaskaita As String
    Private gTelefonas As String
    Private gElPastas As String
    Private gSaskaitosGavejas As String
    Private gSaskaitosGavejoPareigos As String
    Private fakturosNumeris As String
    Private fakturosSerija As String
    Private fakturosDataString As String
    Private apmokejimoDataString As String
    ''' <summary>
    ''' Holds the grid's own row collection, so generuotiPDF and the save methods read whatever the
    ''' grid contains when they run, not what it held at construction. Every loop skips the grid's
    ''' new-row placeholder through IsNewRow.
    ''' </summary>
    Private rows As DataGridViewRowCollection
    Private pastabos As String
    Private arFizinisGavejas As Boolean
    'nuolaidos:
    Private arNuolaidaDetalizacijoje As Integer
    ''' <summary>
    ''' The four discount switches are 0/1 integers. The PDF code tests them with = 1 and the save
    ''' code with &lt;&gt; 0, so any value other than 0 or 1 would print one way and store another.
    ''' </summary>
    Private arProcentineDetalNuolaida As Integer
    Private arNuolaidaFakturai As Integer
    Private arProcentineFakturNuolaida As Integer
    ''' <summary>
    ''' Invoice-level discount, either a fixed amount or a percentage depending on
    ''' arProcentineFakturNuolaida. It is scaled by 10^fakturosTikslumas like every other stored
    ''' number, so 1550 at tikslumas 2 means 15.50.
    ''' </summary>
    Private fakturosNuolaida As Integer
    ''' <summary>
    ''' Number of decimal places for this invoice. It sets the scale factor 10^tikslumas for stored
    ''' values and the number of zeros in the price, sum and discount formats of the PDF table.
    ''' </summary>
    Private fakturosTikslumas As Integer
    Private arIsankstine As Integer
    Private arAtvirkstinisPvm As Integer
#End Region

#Region "konstruktoriai"
    ''' <summary>
    ''' Copies the invoice state without checking it. rows must hold at least one row before
    ''' generuotiPDF runs, because the table layout reads rows(0) directly. arApmoketa arrives as an
    ''' integer and becomes True for any nonzero value, while the other switches keep their integer
    ''' form.
    ''' </summary>
    Public Sub New(ByVal gPavadinimas As String, ByVal gKodas As String, ByVal gPVMkodas As String, ByVal gAdresas As String, ByVal gBankas As String,
                   ByVal gBankoKodas As String, ByVal gBankoSaskaita As String, ByVal gTelefonas As String, ByVal gElPastas As String,
                   ByVal gSaskaitosGavejas As String, ByVal gSaskaitosGavejoPareigos As String,
                   ByVal fakturosNumeris As String, ByVal fakturosSerija As String, ByVal fakturosDataString As String, ByVal apmokejimoDataString As String,
                   ByVal valiuta As String, ByVal pvmProcentas As Integer, ByVal rows As DataGridViewRowCollection,
                   ByVal arKreditine As Boolean, ByVal pastabos As String, ByVal arFizinisGavejas As Boolean,
                   ByVal arNuolaidaDetalizacijoje As Integer, ByVal arProcentineDetalNuolaida As Integer,
                   ByVal arNuolaidaFakturai As Integer, ByVal arProcentineFakturNuolaida As Integer, ByVal fakturosNuolaida As Integer, ByVal arApmoketa As Integer, ByVal fakturosTikslumas As Integer,
                   ByVal arIsankstine As Integer, ByVal arAtvirkstinisPvm As Integer,
                   Optional ByVal spausdintiNePvmFaktura As Boolean = False, Optional ByVal arKonvertuotiIpvmSf As Boolean = False)
        Me.gPavadinimas = gPavadinimas
        Me.gKodas = gKodas
        Me.gPVMkodas = gPVMkodas
        Me.gAdresas = gAdresas
        Me.gBankas = gBankas
        Me.gBankoKodas = gBankoKodas
        Me.gBankoSaskaita = gBankoSaskaita
        Me.gTelefonas = gTelefonas
        Me.gElPastas = gElPastas
        Me.gSaskaitosGavejas = gSaskaitosGavejas
        Me.gSaskaitosGavejoPareigos = gSaskaitosGavejoPareigos
        Me.fakturosNumeris = fakturosNumeris
        Me.fakturosSerija = fakturosSerija
        Me.fakturosDataString = fakturosDataString
        Me.apmokejimoDataString = apmokejimoDataString
        Me.valiuta = valiuta
        Me.pvmProcentas = pvmProcentas
        Me.rows = rows
        Me.arKreditine = arKreditine
        Me.pastabos = pastabos
        Me.arFizinisGavejas = arFizinisGavejas
        Me.arNuolaidaDetalizacijoje = arNuolaidaDetalizacijoje
        Me.arProcentineDetalNuolaida = arProcentineDetalNuolaida
        Me.arNuolaidaFakturai = arNuolaidaFakturai
        Me.arProcentineFakturNuolaida = arProcentineFakturNuolaida
        Me.fakturosNuolaida = fakturosNuolaida
        Me.arApmoketa = arApmoketa <> 0
        Me.fakturosTikslumas = fakturosTikslumas
        Me.arIsankstine = arIsankstine
        Me.arAtvirkstinisPvm = arAtvirkstinisPvm
    End Sub

    ''' <summary>
    ''' Leaves every field at its default. That is enough for the methods that take series and
    ''' number as arguments, but generuotiPDF, irasytiIDB and atnaujinti read the fields and need
    ''' the full constructor.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region

#Region "gautiFaktura"
    ''' <summary>
    ''' Loads one header row by series and number into a 20-slot array, in the column order of the
    ''' table created by sukurtiFakturuLentele. GetValues copies as many values as the row has
    ''' columns, 19 here, so the last slot stays Nothing. With no matching row or any error, all
    ''' slots stay Nothing and no exception reaches the caller.
    ''' </summary>
    Public Function gautiFakturaPagalSerijaIrNumeri(ByVal serija As String, ByVal numeris As String) As Object()
        Dim reiksmes(19) As Object
        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                Dim sqlSel As String
                con.Open()
                ' Only the table name is concatenated into the SQL; series and number travel as
                ' parameters.
                sqlSel = "SELECT * FROM " & EinamaImone.fakturuLentele & " WHERE serija=@serija AND numeris=@numeris"
                Using cmd As New SQLiteCommand(sqlSel, con)
                    cmd.Parameters.AddWithValue("@serija", serija)
                    cmd.Parameters.AddWithValue("@numeris", numeris)
                    Dim reader As SQLiteDataReader = cmd.ExecuteReader()
                    reader.Read()
                    ' When the query matched nothing, GetValues is skipped and the array keeps its
                    ' Nothing values, which is how a caller can tell a missing invoice.
                    If reader.HasRows = True Then
                        reader.GetValues(reiksmes)
                    End If
                    reader.Close()
                End Using
            Catch ex As Exception
            End Try
        End Using

        Return reiksmes
    End Function

    ''' <summary>
    ''' Returns the series and number of the highest-numbered invoice in slots 0 and 1; slot 2 of
    ''' the three-slot array stays Nothing. An empty table or any error leaves all slots Nothing.
    ''' </summary>
    Public Function gautiPaskutinesFakturosSerijaIrNumeri() As String()
        Dim reiksmes(2) As String
        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                Dim sqlSel As String
                con.Open()
                ' numeris is a TEXT column, so ORDER BY compares text rather than numbers: '9'
                ' ranks above '10', and '10' is not picked while '9' exists.
                sqlSel = "SELECT serija, numeris FROM " & EinamaImone.fakturuLentele & " ORDER BY numeris DESC LIMIT 1"
                Using cmd As New SQLiteCommand(sqlSel, con)
                    Dim reader As SQLiteDataReader = cmd.ExecuteReader()
                    reader.Read()
                    If reader.HasRows = True Then
                        reader.GetValues(reiksmes)
                    End If
                    reader.Close()
                End Using
            Catch ex As Exception
            End Try
        End Using

        Return reiksmes
    End Function

    ''' <summary>
    ''' Looks up how the current buyer, keyed by gKodas, wants to be labelled on the PDF. A missing
    ''' row, any database error, or a NULL value that cannot be cast to String all fall back to
    ''' 'Pirkėjas'. gavejoSarasLine1 maps that value to the localized buyer label.
    ''' </summary>
    Private Function gautiKaipVadintiGaveja() As String
        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                con.Open()
                Dim SqlSel = "SELECT kaipvadinti FROM " & EinamaImone.gavejuLentele & " WHERE kodas=@kodas"
                Using cmd As New SQLiteCommand(SqlSel, con)
                    cmd.Parameters.AddWithValue("@kodas", Me.gKodas)
                    Dim reader As SQLiteDataReader = cmd.ExecuteReader()
                    reader.Read()
                    If reader.HasRows = True Then
                        gautiKaipVadintiGaveja = CType(reader.GetValue(0), String)
                    Else
                        gautiKaipVadintiGaveja = "Pirkėjas"
                    End If
                    reader.Close()
                End Using
            Catch ex As Exception
                gautiKaipVadintiGaveja = "Pirkėjas"
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Writes the paid flag as the text '1' or '0' into the integer column. A series and number
    ''' that match no invoice still return True, since the affected-row count is not read; only an
    ''' exception gives False.
    ''' </summary>
    Public Function pazymetiKaipApmoketaPagalSerijaIrNumeri(ByVal serija As String, ByVal numeris As String, ByVal apmoketa As Boolean) As Boolean
        'grąžina true, jei faktūra pažymėta kaip apmokėta, false jei įvyko klaida
        Dim value As Integer
        If apmoketa = True Then
            value = 1
        Else
            value = 0
        End If
        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                con.Open()
                Dim sqlUpd = "UPDATE " & EinamaImone.fakturuLentele & _
                        " SET arapmoketa = @arapmoketa WHERE serija = @serija AND numeris = @numeris"
                Using cmd As New SQLiteCommand(sqlUpd, con)
                    cmd.CommandType = CommandType.Text
                    cmd.CommandText = sqlUpd
                    cmd.Connection = con
                    cmd.Parameters.AddWithValue("@arapmoketa", value.ToString())
                    cmd.Parameters.AddWithValue("@serija", serija)
                    cmd.Parameters.AddWithValue("@numeris", numeris)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Returns the invoice lines in line-number order as one DataTable. Each stored integer is
    ''' divided by 10^tikslumas of its own row: kaina 1550 with tikslumas 2 comes back as 15.5. On
    ''' any error, the DataSet is returned with no tables.
    ''' </summary>
    Public Function gautiFakturosDetalizacijaPagalSerijaIrNumeri(ByVal serija As String, ByVal numeris As String) As DataSet
        Dim ds As New DataSet
        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                con.Open()
                ' The computed columns are named after their expressions, so read the result by
                ' position: 0 name, 1 unit, 2 price, 3 quantity, 4 line discount, 5 percentage
                ' flag.
                Dim sqlstr As String = "SELECT pavadinimas, matavimovnt, kaina/(POWER(10,tikslumas)/1.0), kiekis/(POWER(10,tikslumas)/1.0), nuolaidaeilutei/(POWER(10,tikslumas)/1.0), arnuolaidaprocentine" & _
                    " FROM " & EinamaImone.fakturuDetalizacijuLentele & " WHERE serija=@serija" & _
                    " AND numeris=@numeris ORDER BY eilutesnumeris"
                Using da As New SQLiteDataAdapter(sqlstr, con)
                    da.SelectCommand.Parameters.AddWithValue("@serija", serija)
                    da.SelectCommand.Parameters.AddWithValue("@numeris", numeris)
                    da.Fill(ds)
                End Using
            Catch ex As Exception

            End Try
        End Using
        Return ds
    End Function
#End Region

#Region "sukurti lenteles"
    ''' <summary>
    ''' Creates the invoice header table with (serija, numeris) as primary key and pirkejas declared
    ''' as referencing the buyers table. There is no IF NOT EXISTS, so a call after the table exists
    ''' fails and returns False, as does any other error.
    ''' </summary>
    Public Function sukurtiFakturuLentele() As Boolean
        Dim sukurtiLentele As Boolean = True
        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                Dim sql As String
                con.Open()
                sql = "CREATE TABLE " & EinamaImone.fakturuLentele & " (serija TEXT NOT NULL, 
                                numeris TEXT NOT NULL, pirkejas TEXT NOT NULL, saskaitosdata TEXT NOT NULL, apmokejimodata TEXT,
                                arapmoketa INTEGER, pastaba TEXT, sumabepvm INTEGER, pvm INTEGER,
                                sumasupvm INTEGER, arkreditine INTEGER, valiuta TEXT, arpvmsf INTEGER,
                                pvmprocentas INTEGER, nuolaidafakturai INTEGER, arnuolaidaprocentine INTEGER, tikslumas INTEGER, 
                                arisankstine INTEGER, aratvirkstinispvm INTEGER,
                                PRIMARY KEY (serija, numeris), 
                                FOREIGN KEY (pirkejas) REFERENCES " & EinamaImone.gavejuLentele & ")"
                Using command As New SQLiteCommand(sql, con)
                    command.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                sukurtiLentele = False
            End Try
        End Using
        Return sukurtiLentele
    End Function

    ''' <summary>
    ''' Creates the line table keyed by series, number and line number, with a foreign key on the
    ''' header's composite key. The save and delete methods order their statements to match it:
    ''' header first on insert, lines first on delete. Any error, including an existing table,
    ''' returns False.
    ''' </summary>
    Public Function sukurtiDetalizacijuLentele() As Boolean
        Dim sukurtiLentele As Boolean = True
        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                Dim sql As String
                con.Open()
                sql = "CREATE TABLE " & EinamaImone.fakturuDetalizacijuLentele & " (serija TEXT NOT NULL, 
                                numeris TEXT NOT NULL, eilutesnumeris INTEGER NOT NULL, pavadinimas TEXT NOT NULL, matavimovnt TEXT, 
                                kaina TEXT NOT NULL, nuolaidaeilutei INTEGER, kiekis INTEGER, arnuolaidaprocentine INTEGER, tikslumas INTEGER, 
                                PRIMARY KEY (serija, numeris, eilutesnumeris),
                                FOREIGN KEY (serija, numeris) REFERENCES " & EinamaImone.fakturuLentele & ")"
                Using command As New SQLiteCommand(sql, con)
                    command.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                sukurtiLentele = False
            End Try
        End Using
        Return sukurtiLentele
    End Function
#End Region

#Region "generuotiPDF"
    ''' <summary>
    ''' Builds the invoice document from top to bottom: title, seller and buyer blocks, dates, item
    ''' table with totals, sum in words, notes and signatures. It then renders the document, saves
    ''' it as series-plus-number .pdf in FakturuSaugojimoKelias and opens it. Seller data comes from
    ''' EinamaImone, buyer data from the fields, and item figures from the grid strings, so the
    ''' printed totals are recomputed here and not read from the database. It returns True even when
    ''' saving or opening fails; only an empty cleaned series or number returns False.
    ''' </summary>
    Public Function generuotiPDF() As Boolean

        Dim pardavejoPavadinimas As String = EinamaImone.pavadinimas 'imone, kuriai vykdomas generavimas, t.y. pardavejas
        Dim pardavejoKodas As String = EinamaImone.imonesKodas
        ' A non-empty seller VAT code selects the VAT invoice title, the net, VAT and gross total
        ' rows, and the gross sum in words. Without one, the totals collapse into a single row.
        Dim arPVMkodasEgzistuoja = False
        Dim pardavejoPVMkodas As String = ""
        If EinamaImone.pvmKodas <> "" Then
            arPVMkodasEgzistuoja = True
            pardavejoPVMkodas = EinamaImone.pvmKodas
        Else
            arPVMkodasEgzistuoja = False
        End If
        Dim pardavejoAdresas As String = EinamaImone.adresas
        Dim pardavejoBankas As String = EinamaImone.bankas
        Dim pardavejoBankoKodas As String = EinamaImone.bankoKodas
        Dim pardavejoBankoSaskaita As String = EinamaImone.bankoSaskaita
        Dim pardavejoTelefonas As String = EinamaImone.telefonas
        Dim pardavejoElPastas As String = EinamaImone.elPastas
        Dim arFizinisPardavejas = EinamaImone.arFizinisAsmuo
        Dim pasirasantysis As String = EinamaImone.pasirasantysis
        Dim pareigos As String = EinamaImone.pareigos
        Dim kaipVadintiPardavejas As String = EinamaImone.kaipVadinti

        Dim document As New Document()
        ' The base font size for every paragraph comes from the sriftoDydis setting. Item and
        ' totals rows shrink to 8pt separately when discount columns are present.
        document.Styles("Normal").Font.Size = My.Settings.sriftoDydis

        Dim s As Section = document.AddSection()

        Dim ArYraLogotipas As Boolean = False
        ' The logo is added only when a path is set. An alignment value other than the three
        ' listed names leaves the image at MigraDoc's default position. Width and height from
        ' settings apply only when the original size is not requested.
        If My.Settings.LogotipoKelias <> "" Then
            Dim logotipas As MigraDoc.DocumentObjectModel.Shapes.Image = s.AddImage(My.Settings.LogotipoKelias)
            If My.Settings.logotipoLygiavimas = "Kairėje" Then
                logotipas.Left = MigraDoc.DocumentObjectModel.Shapes.ShapePosition.Left
            ElseIf My.Settings.logotipoLygiavimas = "Dešinėje" Then
                logotipas.Left = MigraDoc.DocumentObjectModel.Shapes.ShapePosition.Right
            ElseIf My.Settings.logotipoLygiavimas = "Centre" Then
                logotipas.Left = MigraDoc.DocumentObjectModel.Shapes.ShapePosition.Center
            End If
            If My.Settings.originalusLogoDydis = False Then
                logotipas.Width = My.Settings.logoPlotis.ToString + "Pt"
                logotipas.Height = My.Settings.logoAukstis.ToString + "Pt"
            End If
            logotipas.LockAspectRatio = True
            ArYraLogotipas = True
        End If


        Dim paragrafas As Paragraph = s.AddParagraph()
        ' The line break pushes the title below the logo, which sits in the same section before
        ' it.
        If ArYraLogotipas = True Then
            paragrafas.AddLineBreak()
        End If


        'nustatom programos kalbą
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
        ' The UI culture decides which language the PDFResources labels come from, so it must be
        ' set before the first resource string is read below. An empty FKalba gives the invariant
        ' culture, and so the neutral resources.
        Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)


        Dim fakturosPavBold As TextFormat
        ' A credit invoice puts the localized credit word in front of whichever title follows.
        If arKreditine = True Then
            paragrafas.AddText(My.Resources.PDFResources.kreditine & " ")
        End If
        If My.Settings.fakturosPavBold = True Then
            fakturosPavBold = TextFormat.Bold
        Else
            fakturosPavBold = TextFormat.NotBold
        End If
        ' Advance invoices take their title text from the isankstinesSaskPav setting instead of a
        ' resource, whatever the VAT status.
        If arIsankstine = 0 Then
            If arPVMkodasEgzistuoja = True Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.pvmSaskaitaFaktura, fakturosPavBold)
            Else
                paragrafas.AddFormattedText(My.Resources.PDFResources.saskaitaFaktura, fakturosPavBold)
            End If
        Else
            paragrafas.AddFormattedText(My.Settings.isankstinesSaskPav, fakturosPavBold)
        End If
        paragrafas.Format.Alignment = ParagraphAlignment.Center
        paragrafas = s.AddParagraph()
        paragrafas.Format.Alignment = ParagraphAlignment.Center
        paragrafas.AddLineBreak()
        ' The second centred paragraph holds the series and number line under the title.
        paragrafas.AddText(My.Resources.PDFResources.serija & " " & fakturosSerija & " " & My.Resources.PDFResources.Nr & " " & fakturosNumeris)


        paragrafas = s.AddParagraph()
        paragrafas.Format.Alignment = ParagraphAlignment.Left

        'TAB1
        paragrafas.Format.AddTabStop(My.Resources.PDFResources.tabPoIsrasanciuoju, MigraDoc.DocumentObjectModel.TabAlignment.Left)
        ' The tab stop position is read from a resource string, so each language can set its own
        ' label width. Each label below is followed by AddTab to reach that position.
        paragrafas.AddLineBreak()
        paragrafas.AddLineBreak()

        Dim ilgioString As Func(Of Integer) = Function() As Integer
                                                  Dim listas = New String() {pardavejoPavadinimas, pardavejoKodas, pardavejoPVMkodas, pardavejoAdresas,
                                                              pardavejoBankas, pardavejoBankoKodas, pardavejoBankoSaskaita, pardavejoTelefonas, pardavejoElPastas}

                                                  Return listas.OrderByDescending(Function(tekstas) tekstas.Length).FirstOrDefault.Length
                                              End Function
        Dim skirtumas As Func(Of String, Integer) = Function(lyginamasStr As String) As Integer
                                                        Dim ilgis As Integer = ilgioString()
                                                        If lyginamasStr.Length >= ilgis Then
                                                            Return KIEKTARPU
                                                        Else
                                                            Return ilgis - lyginamasStr.Length + KIEKTARPU
                                                        End If

                                                    End Function

        ' Writes the seller label in bold, then the seller name. The two standard kaipVadinti
        ' values map to localized resources; any other value is printed as typed, with a colon
        ' appended.
        Dim saskaitosGeneruotojas As Action = Sub()
                                                  If EinamaImone.kaipVadinti = "Pardavėjas" Then
                                                      paragrafas.AddFormattedText(My.Resources.PDFResources.pardavejas, TextFormat.Bold)
                                                  ElseIf EinamaImone.kaipVadinti = "Paslaugų tiekėjas" Then
                                                      paragrafas.AddFormattedText(My.Resources.PDFResources.paslauguTiekejas, TextFormat.Bold)
                                                  Else
                                                      paragrafas.AddFormattedText(EinamaImone.kaipVadinti & ":", TextFormat.Bold)
                                                  End If
                                                  paragrafas.AddTab()
                                                  paragrafas.AddFormattedText(pardavejoPavadinimas, TextFormat.Bold)
                                              End Sub

        ' arFizinisAsmuo is compared as the text '1' or '0'. For a private person, a code of '0'
        ' suppresses the personal-code line, and any value other than '1' or '0' prints no code
        ' line at all.
        Dim asmensKodas As Action = Sub()
                                        If EinamaImone.arFizinisAsmuo = "1" And pardavejoKodas <> "0" Then
                                            paragrafas.AddFormattedText(My.Resources.PDFResources.asmensKodas, TextFormat.Bold)
                                            paragrafas.AddTab()
                                            paragrafas.AddText(pardavejoKodas)

                                        End If
                                        If EinamaImone.arFizinisAsmuo = "0" Then
                                            paragrafas.AddFormattedText(My.Resources.PDFResources.imonesKodas, TextFormat.Bold)
                                            paragrafas.AddTab()
                                            paragrafas.AddText(pardavejoKodas)

                                        End If
                                    End Sub

        ' Calls gautiKaipVadintiGaveja each time it runs, so the buyer label costs one database
        ' query per invocation.
        Dim gavejoSarasLine1 As Action = Sub()
                                             Dim kaipVadintiPirkejas As String = gautiKaipVadintiGaveja()
                                             If kaipVadintiPirkejas = "Pirkėjas" Then
                                                 paragrafas.AddFormattedText(My.Resources.PDFResources.pirkejas, TextFormat.Bold)
                                             ElseIf kaipVadintiPirkejas = "Paslaugų gavėjas" Then
                                                 paragrafas.AddFormattedText(My.Resources.PDFResources.paslauguGavejas, TextFormat.Bold)
                                             Else
                                                 paragrafas.AddFormattedText(kaipVadintiPirkejas + ":", TextFormat.Bold)
                                             End If
                                             paragrafas.AddTab()
                                             paragrafas.AddFormattedText(Me.gPavadinimas, TextFormat.Bold)
                                         End Sub

        ' A private-person buyer gets the personal-code line only when a code exists. A company
        ' buyer always gets the company-code line, even when its code is empty.
        Dim gavejoAsmensKodas As Action = Sub()
                                              If Me.arFizinisGavejas = True And Me.gKodas.Length <> 0 Then
                                                  paragrafas.AddFormattedText(My.Resources.PDFResources.asmensKodas, TextFormat.Bold)
                                                  paragrafas.AddTab()
                                                  paragrafas.AddText(Me.gKodas)
                                              End If
                                              If Me.arFizinisGavejas = False Then
                                                  paragrafas.AddFormattedText(My.Resources.PDFResources.imonesKodas, TextFormat.Bold)
                                                  paragrafas.AddTab()
                                                  paragrafas.AddText(Me.gKodas)
                                              End If
                                          End Sub

        ' Stacked layout: the seller block comes first, then a separate paragraph with its own tab
        ' stop for the buyer block. Each optional detail line is printed only when its text is
        ' non-empty.
        If My.Settings.rekvizitaiVienojeEiluteje = False Then

            saskaitosGeneruotojas.Invoke()
            paragrafas.AddLineBreak()

            asmensKodas.Invoke()


            paragrafas.AddLineBreak()
            ' Each optional detail line ends in its own line break, so skipped details leave no
            ' blank lines between the others.
            If pardavejoPVMkodas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.pvmKodas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(pardavejoPVMkodas)
                paragrafas.AddLineBreak()
            End If
            If pardavejoAdresas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.adresas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(pardavejoAdresas)
                paragrafas.AddLineBreak()
            End If
            If pardavejoBankas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.bankas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(pardavejoBankas)
                paragrafas.AddLineBreak()
            End If
            If pardavejoBankoKodas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.bankoKodas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(pardavejoBankoKodas)
                paragrafas.AddLineBreak()

            End If
            If pardavejoBankoSaskaita.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.bankoSaskaita, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(pardavejoBankoSaskaita)
                paragrafas.AddLineBreak()

            End If
            If pardavejoTelefonas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.telefonas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(pardavejoTelefonas)
                paragrafas.AddLineBreak()
            End If
            If pardavejoElPastas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.elPastas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(pardavejoElPastas)
                paragrafas.AddLineBreak()
            End If


            ' A new paragraph is needed because tab stops belong to the paragraph format, and the
            ' buyer block aligns to the tabPoGaveju position instead of the seller's.
            paragrafas = s.AddParagraph()
            paragrafas.Format.Alignment = ParagraphAlignment.Left

            'TAB2
            paragrafas.Format.AddTabStop(My.Resources.PDFResources.tabPoGaveju, MigraDoc.DocumentObjectModel.TabAlignment.Left)
            paragrafas.AddLineBreak()
            paragrafas.AddLineBreak()

            gavejoSarasLine1.Invoke()
            paragrafas.AddLineBreak()

            gavejoAsmensKodas.Invoke()

            paragrafas.AddLineBreak()
            ' The buyer block mirrors the seller block but reads the g-prefixed fields passed to
            ' the constructor.
            If gPVMkodas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.pvmKodas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(gPVMkodas)
                paragrafas.AddLineBreak()
            End If
            If gAdresas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.adresas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(gAdresas)
                paragrafas.AddLineBreak()
            End If
            If gBankas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.bankas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(gBankas)
                paragrafas.AddLineBreak()
            End If
            If gBankoKodas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.bankoKodas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(gBankoKodas)
                paragrafas.AddLineBreak()

            End If
            If gBankoSaskaita.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.bankoSaskaita, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(gBankoSaskaita)
                paragrafas.AddLineBreak()

            End If
            If gTelefonas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.telefonas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(gTelefonas)
                paragrafas.AddLineBreak()
            End If
            If gElPastas.Length <> 0 Then
                paragrafas.AddFormattedText(My.Resources.PDFResources.elPastas, TextFormat.Bold)
                paragrafas.AddTab()
                paragrafas.AddText(gElPastas)
                paragrafas.AddLineBreak()
            End If

        Else

            ' Single-line layout: seller and buyer items share lines, separated by a tab. Only
            ' labels, names and codes are printed; VAT codes, addresses, bank and contact details
            ' are left out.
            saskaitosGeneruotojas.Invoke()
            paragrafas.AddTab()
            gavejoSarasLine1.Invoke()
            paragrafas.AddLineBreak()
            asmensKodas.Invoke()
            paragrafas.AddTab()
            gavejoAsmensKodas.Invoke()

        End If

        ' Replace rewrites the field itself, so the date stays space-separated for the rest of
        ' this object's life. A save after generuotiPDF would store the rewritten form.
        fakturosDataString = fakturosDataString.Replace("-", " ")
        paragrafas = s.AddParagraph()
        paragrafas.Format.Alignment = ParagraphAlignment.Left

        'TAB3
        paragrafas.Format.AddTabStop(My.Resources.PDFResources.tabPoData, MigraDoc.DocumentObjectModel.TabAlignment.Left)
        paragrafas.AddLineBreak()
        paragrafas.AddLineBreak()

        ' The date paragraph uses its own tab stop, tabPoData, for the issue and payment-due
        ' lines.
        paragrafas.AddFormattedText(My.Resources.PDFResources.saskaitosData, TextFormat.Bold)
        paragrafas.AddTab()
        paragrafas.AddText(fakturosDataString)
        paragrafas.AddLineBreak()

        ' The payment date gets the same in-place rewrite as the issue date.
        apmokejimoDataString = apmokejimoDataString.Replace("-", " ")
        paragrafas.AddFormattedText(My.Resources.PDFResources.apmoketiIki, TextFormat.Bold)
        paragrafas.AddTab()
        paragrafas.AddText(apmokejimoDataString)
        paragrafas.AddLineBreak()

        paragrafas.AddLineBreak()
        paragrafas.AddLineBreak()


        ' The column layout follows rows(0): seven cells means discount columns exist. Both
        ' layouts are 18.1 cm wide in total, since 6.1+1.5+2+1.8+2.5+1.7+2.5 and 8+1.5+3.5+1.6+3.5
        ' both give 18.1.
        Dim lentele As Table = s.AddTable()
        lentele.Borders.Width = 0.25
        If rows(0).Cells.Count = 7 Then
            lentele.AddColumn("6.1cm").Format.Alignment = ParagraphAlignment.Center
            lentele.AddColumn("1.5cm").Format.Alignment = ParagraphAlignment.Center
            lentele.AddColumn("2cm").Format.Alignment = ParagraphAlignment.Center
            Dim kaina = lentele.AddColumn("1.8cm")
            kaina.Format.Alignment = ParagraphAlignment.Center
            kaina.Format.LineSpacingRule = LineSpacingRule.Single
            lentele.AddColumn("2.5cm").Format.Alignment = ParagraphAlignment.Center
            lentele.AddColumn("1.7cm").Format.Alignment = ParagraphAlignment.Center
            lentele.AddColumn("2.5cm").Format.Alignment = ParagraphAlignment.Center
        Else
            lentele.AddColumn("8cm").Format.Alignment = ParagraphAlignment.Center
            lentele.AddColumn("1.5cm").Format.Alignment = ParagraphAlignment.Center
            lentele.AddColumn("3.5cm").Format.Alignment = ParagraphAlignment.Center
            Dim kaina = lentele.AddColumn("1.6cm")
            kaina.Format.Alignment = ParagraphAlignment.Center
            kaina.Format.LineSpacingRule = LineSpacingRule.Single
            lentele.AddColumn("3.5cm").Format.Alignment = ParagraphAlignment.Center
        End If

        Dim titules As Row = lentele.AddRow()
        ' HeadingFormat makes MigraDoc repeat this header row at the top of each page when the
        ' table breaks across pages.
        titules.HeadingFormat = True

        titules.Format.Alignment = ParagraphAlignment.Center
        titules.Format.Font.Bold = True
        ' Only the seven-column header shrinks to 8pt, so its seven labels fit the narrower
        ' columns.
        If rows(0).Cells.Count = 7 Then
            titules.Format.Font.Size = "8pt"
        End If

        titules.Cells(0).AddParagraph(My.Resources.PDFResources.pavadinimas)
        titules.Cells(1).AddParagraph(My.Resources.PDFResources.matovnt)
        titules.Cells(2).AddParagraph(My.Resources.PDFResources.kaina)
        titules.Cells(3).AddParagraph(My.Resources.PDFResources.kiekis)
        titules.Cells(4).AddParagraph(My.Resources.PDFResources.suma)
        ' Discount header texts exist only in the seven-column layout. The percentage wording is
        ' chosen by arProcentineDetalNuolaida, the same switch that decides the '%' or currency
        ' suffix in each row.
        If rows(0).Cells.Count = 7 Then
            If Me.arProcentineDetalNuolaida = 1 Then
                titules.Cells(5).AddParagraph(My.Resources.PDFResources.nuolaidaStulpelioProcentine)
            Else
                titules.Cells(5).AddParagraph(My.Resources.PDFResources.nuolaidaStulpelio)
            End If
            titules.Cells(6).AddParagraph(My.Resources.PDFResources.sumaSuNuolaida)
        End If

        ' viso collects the net before invoice discount and VAT, and visoNuolaidu collects the
        ' line discounts in money. arNuolaidosStulpelis becomes True at the first seven-cell row
        ' and is never reset.
        Dim viso As Decimal = 0.0
        Dim visoNuolaidu As Decimal = 0.0
        Dim arNuolaidosStulpelis As Boolean = False

        For Each dr As DataGridViewRow In rows
            ' The grid's empty new-row placeholder is skipped, so it adds no table row.
            If dr.IsNewRow = False Then
                Dim sumaDec As Decimal
                Dim row As Row = lentele.AddRow()
                row.HeadingFormat = False
                If dr.Cells.Count = 7 Then
                    row.Format.Font.Size = "8pt"
                    arNuolaidosStulpelis = True
                End If
                row.Format.Alignment = ParagraphAlignment.Left
                ' Empty cells leave their table cell blank rather than printing zero.
                If dr.Cells(0).Value <> Nothing Then
                    row.Cells(0).AddParagraph(CType(dr.Cells(0).Value, String))
                End If
                ' The unit check looks up colMatVnt by name, while the text is read from index 1.
                ' Both must refer to the same grid column.
                If dr.Cells("colMatVnt").Value <> Nothing Then
                    row.Cells(1).Format.Alignment = ParagraphAlignment.Center
                    row.Cells(1).AddParagraph(CType(dr.Cells(1).Value, String))
                End If
                ' Grid numbers are parsed under lt-LT, then the culture returns to FKalba so the
                ' formatting and resources that follow use the invoice language. A format of '0.'
                ' plus tikslumas zeros fixes the decimals: with tikslumas 2, 3.5 prints as '3.50',
                ' followed by the currency.
                If dr.Cells(2).Value <> Nothing Then
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    Dim kainosDec As Decimal = Helper.stringToDecimal(dr.Cells(2).Value.ToString)
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    row.Cells(2).Format.Alignment = ParagraphAlignment.Right
                    Dim kainosStr As String = Format(kainosDec, "0." & New String("0"c, Me.fakturosTikslumas))
                    kainosStr = kainosStr + " " + Me.valiuta
                    row.Cells(2).AddParagraph(kainosStr)
                End If
                If dr.Cells(3).Value <> Nothing Then
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    Dim kiekisDec As Decimal = Helper.stringToDecimal(dr.Cells(3).Value.ToString)
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    row.Cells(3).Format.Alignment = ParagraphAlignment.Center
                    ' The quantity is printed with the decimal's own conversion under FKalba, not
                    ' with the tikslumas format, so it keeps whatever decimals the parse produced.
                    row.Cells(3).AddParagraph(CType(kiekisDec, String))
                End If
                If dr.Cells(4).Value <> Nothing Then
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    sumaDec = Helper.stringToDecimal(dr.Cells(4).Value.ToString)
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    row.Cells(4).Format.Alignment = ParagraphAlignment.Right
                    Dim sumaStr As String = Format(sumaDec, "0." & New String("0"c, Me.fakturosTikslumas))
                    sumaStr = sumaStr + " " + Me.valiuta
                    row.Cells(4).AddParagraph(sumaStr)
                    ' With discount columns, a row adds its discounted sum from cell 6 to viso
                    ' further down, so cell 4 is added only while arNuolaidosStulpelis is False.
                    ' For a seven-cell row, the flag is already set at the top of this same
                    ' iteration.
                    If arNuolaidosStulpelis = False Then
                        viso += sumaDec
                    End If
                End If
                ' Cells 5 and 6 are read without a Nothing check, so every seven-cell row must
                ' have both filled.
                If dr.Cells.Count = 7 Then
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    Dim nuolaidaDec As Decimal = Helper.stringToDecimal(dr.Cells(5).Value.ToString)
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    row.Cells(5).Format.Alignment = ParagraphAlignment.Right
                    Dim nuolaidaStr As String = Format(nuolaidaDec, "0." & New String("0"c, Me.fakturosTikslumas))
                    ' A money discount adds straight to visoNuolaidu. A percentage is turned into
                    ' money from this row's sum and rounded to cents: a 200.00 sum at 15 % adds
                    ' 30.00.
                    If Me.arProcentineDetalNuolaida = 0 Then
                        nuolaidaStr = nuolaidaStr + " " + Me.valiuta
                        visoNuolaidu += nuolaidaDec
                    Else
                        nuolaidaStr = nuolaidaStr + " %"
                        visoNuolaidu += Math.Round(sumaDec * nuolaidaDec / 100, 2, MidpointRounding.AwayFromZero)
                    End If
                    row.Cells(5).AddParagraph(nuolaidaStr)
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("lt-LT")
                    Dim sumaSuNuolaidaDec As Decimal = Helper.stringToDecimal(dr.Cells(6).Value.ToString)
                    Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
                    row.Cells(6).Format.Alignment = ParagraphAlignment.Right
                    Dim sumaSuNuolaidaStr As String = Format(sumaSuNuolaidaDec, "0." & New String("0"c, Me.fakturosTikslumas))
                    sumaSuNuolaidaStr = sumaSuNuolaidaStr + " " + Me.valiuta
                    row.Cells(6).AddParagraph(sumaSuNuolaidaStr)
                    ' The discounted line sum is what counts toward viso in the seven-column
                    ' layout.
                    viso += sumaSuNuolaidaDec
                End If
            End If
        Next


        'TOTALS TABLE    
        Dim totalsRow As Row = lentele.AddRow()
        ' The first totals row, added just above, stays empty and borderless as a spacer between
        ' the items and the sums. It still gets the 8pt size when discount columns are used.
        If arNuolaidosStulpelis = True Then
            totalsRow.Format.Font.Size = "8pt"
        End If
        totalsRow.Borders.Visible = False
        Dim visoString As String
        ' A credit invoice shows its totals with a leading minus through the '-0.00' format, which
        ' prints 120.5 as '-120.50'. The Decimal values themselves stay positive.
        If Me.arKreditine = True Then
            visoString = Format(viso, "-0.00")
        Else
            visoString = Format(viso, "0.00")
        End If
        visoString = visoString + " " + Me.valiuta

        'DISCOUNT
        Dim visoSuPVM As Decimal = 0
        ' Totals rows merge their label across cell 0 up to nuolaidosStulpelis and put the amount
        ' in the last column: cells 0-5 and 6 with discount columns, 0-3 and 4 without. MergeRight
        ' counts the extra cells, so 5 spans six cells.
        Dim sumosStulpelis As Integer
        Dim nuolaidosStulpelis As Integer
        If arNuolaidosStulpelis = True Then
            sumosStulpelis = 6
            nuolaidosStulpelis = 5
        Else
            sumosStulpelis = 4
            nuolaidosStulpelis = 3
        End If

        ' The total of line discounts always carries a minus, whether rows used money or
        ' percentage discounts, because visoNuolaidu holds money in both cases.
        If arNuolaidosStulpelis = True Then
            Dim discountRow As Row = lentele.AddRow()
            discountRow.Format.Font.Size = "8pt"
            discountRow.Cells(0).MergeRight = nuolaidosStulpelis
            discountRow.Cells(0).Format.Font.Bold = True
            discountRow.Cells(0).Format.Alignment = ParagraphAlignment.Right
            discountRow.Cells(0).Borders.Visible = False
            discountRow.Cells(0).AddParagraph(My.Resources.PDFResources.visoNuolaidu)
            Dim stringas = Format(visoNuolaidu, "-0.00")
            stringas = stringas + " " + Me.valiuta
            discountRow.Cells(sumosStulpelis).Format.Alignment = ParagraphAlignment.Right
            discountRow.Cells(sumosStulpelis).AddParagraph(stringas)
        End If


        totalsRow = lentele.AddRow()
        'sita eilute spausdinama tik tuomet, kai sąskaita turi PVM kodą
        If arNuolaidosStulpelis = True Then
            totalsRow.Format.Font.Size = "8pt"
        End If
        ' With a VAT code, the sums are net, VAT and gross. An invoice discount hands that whole
        ' block to pridetiFakturosNuolaiduEilutes, which returns the gross used by the sum in
        ' words.
        If arPVMkodasEgzistuoja = True Then
            totalsRow.Cells(0).MergeRight = nuolaidosStulpelis
            totalsRow.Cells(0).Format.Font.Bold = True
            totalsRow.Cells(0).Format.Alignment = ParagraphAlignment.Right
            totalsRow.Cells(0).Borders.Visible = False
            ' The label reads subtotal when an invoice discount follows, since viso is then not
            ' yet the final net.
            If Me.arNuolaidaFakturai = 1 Then
                totalsRow.Cells(0).AddParagraph(My.Resources.PDFResources.tarpineSuma)
            Else
                totalsRow.Cells(0).AddParagraph(My.Resources.PDFResources.sumaBePVM)
            End If

            totalsRow.Cells(sumosStulpelis).Format.Alignment = ParagraphAlignment.Right
            totalsRow.Cells(sumosStulpelis).AddParagraph(visoString)
            If Me.arNuolaidaFakturai = 1 Then
                ' pridetiFakturosNuolaiduEilutes fills this new row and adds its own rows after
                ' it. It places labels across cells 0-3 and amounts in cell 4.
                totalsRow = lentele.AddRow()
                ' visoSuPVM receives the gross total after the invoice discount; the sum in
                ' words uses it.
                visoSuPVM = pridetiFakturosNuolaiduEilutes(totalsRow, lentele, viso, True)
            Else
                totalsRow = lentele.AddRow()
                If arNuolaidosStulpelis = True Then
                    totalsRow.Format.Font.Size = "8pt"
                End If
                totalsRow.Cells(0).MergeRight = nuolaidosStulpelis
                totalsRow.Cells(0).Format.Font.Bold = True
                totalsRow.Cells(0).Format.Alignment = ParagraphAlignment.Right
                totalsRow.Cells(0).Borders.Visible = False

                ' The rate is shown by dividing the scaled pvmProcentas back: 2100 with tikslumas
                ' 2 prints as 21 %.
                totalsRow.Cells(0).AddParagraph(My.Resources.PDFResources.pvm + " " + (Me.pvmProcentas / (10 ^ fakturosTikslumas)).ToString + " %")
                ' VAT on the net: 100.00 * 2100 / 10^4 = 21.00, rounded to cents with halves away
                ' from zero.
                Dim pvmSuma As Decimal = Math.Round((viso * Me.pvmProcentas) / CDec(10 ^ (fakturosTikslumas + 2)), 2, MidpointRounding.AwayFromZero)
                Dim pvmSumaString As String
                If Me.arKreditine = True Then
                    pvmSumaString = Format(pvmSuma, "-0.00")
                Else
                    pvmSumaString = Format(pvmSuma, "0.00")
                End If
                pvmSumaString = pvmSumaString + " " + Me.valiuta
                totalsRow.Cells(sumosStulpelis).Format.Alignment = ParagraphAlignment.Right
                totalsRow.Cells(sumosStulpelis).AddParagraph(pvmSumaString)

                totalsRow = lentele.AddRow()
                If arNuolaidosStulpelis = True Then
                    totalsRow.Format.Font.Size = "8pt"
                End If
                totalsRow.Cells(0).MergeRight = nuolaidosStulpelis
                totalsRow.Cells(0).Format.Font.Bold = True
                totalsRow.Cells(0).Format.Alignment = ParagraphAlignment.Right
                totalsRow.Cells(0).Borders.Visible = False

                ' The gross row adds the rounded VAT to the net, 100.00 + 21.00 = 121.00 in the
                ' example above.
                totalsRow.Cells(0).AddParagraph(My.Resources.PDFResources.sumaSuPVM)
                ' Net plus VAT, the amount the sum in words prints.
                visoSuPVM = viso + pvmSuma
                Dim sumaSuPVMstring As String
                If Me.arKreditine = True Then
                    sumaSuPVMstring = Format(visoSuPVM, "-0.00")
                Else
                    sumaSuPVMstring = Format(visoSuPVM, "0.00")
                End If
                sumaSuPVMstring = sumaSuPVMstring + " " + Me.valiuta
                totalsRow.Cells(sumosStulpelis).Format.Alignment = ParagraphAlignment.Right
                totalsRow.Cells(sumosStulpelis).AddParagraph(sumaSuPVMstring)

                ' With reverse VAT, an extra row labelled as the amount to pay repeats the net
                ' visoString, not the gross.
                If Me.arAtvirkstinisPvm = 1 Then
                    totalsRow = lentele.AddRow()
                    If arNuolaidosStulpelis = True Then
                        totalsRow.Format.Font.Size = "8pt"
                    End If
                    totalsRow.Cells(0).MergeRight = nuolaidosStulpelis
                    totalsRow.Cells(0).Format.Font.Bold = True
                    totalsRow.Cells(0).Format.Alignment = ParagraphAlignment.Right
                    totalsRow.Cells(0).Borders.Visible = False

                    totalsRow.Cells(0).AddParagraph(My.Resources.PDFResources.sumaApmokėjimui)
                    totalsRow.Cells(sumosStulpelis).Format.Alignment = ParagraphAlignment.Right
                    totalsRow.Cells(sumosStulpelis).AddParagraph(visoString)

                End If
            End If
        Else 'pridetiVienaEilute
            ' Without a VAT code there is one total row, holding either the general sum or the
            ' invoice-discount rows. For the discount rows, VAT rows depend on
            ' EinamaImone.arPvmMoketojas. The returned total replaces viso, so the sum in words
            ' prints the discounted amount.
            totalsRow.Cells(0).MergeRight = nuolaidosStulpelis
            totalsRow.Cells(0).Format.Font.Bold = True
            totalsRow.Cells(0).Format.Alignment = ParagraphAlignment.Right
            totalsRow.Cells(0).Borders.Visible = False
            totalsRow.Cells(sumosStulpelis).Format.Alignment = ParagraphAlignment.Right
            If arNuolaidaFakturai = 1 Then
                viso = pridetiFakturosNuolaiduEilutes(totalsRow, lentele, viso, EinamaImone.arPvmMoketojas)
            Else
                totalsRow.Cells(0).AddParagraph(My.Resources.PDFResources.bendraSuma)
                totalsRow.Cells(sumosStulpelis).AddParagraph(visoString)
            End If
        End If


        paragrafas = s.AddParagraph()
        paragrafas.AddLineBreak()

        'TAB5
        paragrafas.Format.AddTabStop(My.Resources.PDFResources.tabPoSumaZodziais, MigraDoc.DocumentObjectModel.TabAlignment.Left)

        ' The sum-in-words paragraph has its own tab stop so the spelled amount starts after the
        ' bold label.
        paragrafas.AddFormattedText(My.Resources.PDFResources.sumaZodziais, TextFormat.Bold)
        paragrafas.AddTab()

        ' Both converters are created up front, because an empty FKalba prints the amount in both
        ' languages.
        Dim SLTconverterLT = New SumInWords.ConvertLithuanian
        Dim SLTconverterEN = New SumInWords.ConvertEnglish

        ' The converters run under lt-LT whatever the invoice language. The culture returns to
        ' FKalba after the words are written.
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("lt-LT")
        Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("lt-LT")

        ' With a VAT code, the words spell visoSuPVM, the gross; without one, they spell viso.
        ' FKalba 'lt-LT' or 'en-US' picks one converter, '' prints Lithuanian then English on
        ' separate lines, and any other value prints nothing after the label. When the Lithuanian
        ' converter returns PER_DIDELIS, no words are printed.
        If arPVMkodasEgzistuoja = True Then
            If SLTconverterLT.ConvertDouble(visoSuPVM, valiuta) <> "PER_DIDELIS" Then
                If My.Settings.FKalba = "lt-LT" Then
                    ' Credit invoices get 'Minus ' in front, because the totals being spelled are
                    ' positive.
                    If arKreditine = True Then
                        paragrafas.AddText("Minus " + SLTconverterLT.ConvertDouble(visoSuPVM, valiuta))
                    Else
                        paragrafas.AddText(SLTconverterLT.ConvertDouble(visoSuPVM, valiuta))
                    End If
                ElseIf My.Settings.FKalba = "en-US" Then
                    If arKreditine = True Then
                        paragrafas.AddText("Minus " + SLTconverterEN.ConvertDouble(visoSuPVM, valiuta))
                    Else
                        paragrafas.AddText(SLTconverterEN.ConvertDouble(visoSuPVM, valiuta))

                    End If
                ElseIf My.Settings.FKalba = "" Then
                    paragrafas.AddLineBreak()
                    paragrafas.AddLineBreak()
                    If arKreditine = True Then
                        paragrafas.AddText("Minus " + SLTconverterLT.ConvertDouble(visoSuPVM, valiuta))
                    Else
                        paragrafas.AddText(SLTconverterLT.ConvertDouble(visoSuPVM, valiuta))
                    End If
                    paragrafas.AddLineBreak()
                    If arKreditine = True Then
                        paragrafas.AddText("Minus " + SLTconverterEN.ConvertDouble(visoSuPVM, valiuta))
                    Else
                        paragrafas.AddText(SLTconverterEN.ConvertDouble(visoSuPVM, valiuta))
                    End If
                End If
            End If
        ElseIf SLTconverterLT.ConvertDouble(viso, valiuta) <> "PER_DIDELIS" Then
            If My.Settings.FKalba = "lt-LT" Then
                If arKreditine = True Then
                    paragrafas.AddText("Minus " + SLTconverterLT.ConvertDouble(viso, valiuta))
                Else
                    paragrafas.AddText(SLTconverterLT.ConvertDouble(viso, valiuta))
                End If
            ElseIf My.Settings.FKalba = "en-US" Then
                If arKreditine = True Then
                    paragrafas.AddText("Minus " + SLTconverterEN.ConvertDouble(viso, valiuta))
                Else
                    paragrafas.AddText(SLTconverterEN.ConvertDouble(viso, valiuta))
                End If
            ElseIf My.Settings.FKalba = "" Then
                paragrafas.AddLineBreak()
                paragrafas.AddLineBreak()
                If arKreditine = True Then
                    paragrafas.AddText("Minus " + SLTconverterLT.ConvertDouble(viso, valiuta))
                Else
                    paragrafas.AddText(SLTconverterLT.ConvertDouble(viso, valiuta))
                End If
                paragrafas.AddLineBreak()
                If arKreditine = True Then
                    paragrafas.AddText("Minus " + SLTconverterEN.ConvertDouble(viso, valiuta))
                Else
                    paragrafas.AddText(SLTconverterEN.ConvertDouble(viso, valiuta))
                End If
            End If
        End If


        'reverting to current lang
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)
        ' Back to the invoice language for the notes and signature labels.
        Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture(My.Settings.FKalba)


        ' Notes appear only when the constructor received non-empty text, and they sit in their
        ' own paragraph with the tabPastabos stop.
        If Me.pastabos <> "" Then
            paragrafas = s.AddParagraph()
            paragrafas.Format.Alignment = ParagraphAlignment.Left

            'TAB6
            paragrafas.Format.AddTabStop(My.Resources.PDFResources.tabPastabos, MigraDoc.DocumentObjectModel.TabAlignment.Left)
            paragrafas.AddLineBreak()

            paragrafas.AddFormattedText(My.Resources.PDFResources.pastabos, TextFormat.Bold)
            paragrafas.AddTab()
            paragrafas.AddText(Me.pastabos)
            paragrafas.AddLineBreak()
        End If

        'rašome tekstinę pastabą apie atvirkštinį PVM, kai tokia galimybė yra aktyvi
        If Me.arAtvirkstinisPvm = 1 And My.Settings.atvirkstinioPVMPastaba <> "" Then
            ' The reverse-VAT note text comes from settings and is printed only when that setting
            ' is non-empty and the invoice uses reverse VAT.
            paragrafas = s.AddParagraph()
            paragrafas.AddLineBreak()
            paragrafas.Format.Alignment = ParagraphAlignment.Left
            paragrafas.AddText(My.Settings.atvirkstinioPVMPastaba)
            paragrafas.AddLineBreak()
        End If

        ' One paragraph with the tabPasirasantys stop holds both signature lines. It is created
        ' only when at least one line will print, and that condition is exactly the union of the
        ' two checks below.
        If pasirasantysis <> "" Or Me.gSaskaitosGavejas <> "" Or My.Settings.visadaSpausdintiGaunantiji = True Then
            paragrafas = s.AddParagraph()
            paragrafas.Format.Alignment = ParagraphAlignment.Left

            'TAB7
            paragrafas.Format.AddTabStop(My.Resources.PDFResources.tabPasirasantys, MigraDoc.DocumentObjectModel.TabAlignment.Left)
            paragrafas.AddLineBreak()
        End If

        If pasirasantysis <> "" Then
            paragrafas.AddFormattedText(My.Resources.PDFResources.saskaitaIsrase, TextFormat.Bold)
            paragrafas.AddTab()
            ' The issuer's position, when set, is printed before the name on the same line.
            If pareigos <> "" Then
                paragrafas.AddText(pareigos + " ")
            End If
            paragrafas.AddText(pasirasantysis)
            paragrafas.AddLineBreak()
        End If
        If Me.gSaskaitosGavejas <> "" Or My.Settings.visadaSpausdintiGaunantiji = True Then
            ' This adds a separate empty paragraph at the end of the section; the recipient text
            ' still goes into paragrafas.
            document.LastSection.AddParagraph()
            paragrafas.AddFormattedText(My.Resources.PDFResources.saskaitaGavo, TextFormat.Bold)
            paragrafas.AddTab()
            If Me.gSaskaitosGavejoPareigos <> "" Then
                paragrafas.AddText(Me.gSaskaitosGavejoPareigos + " ")
            End If
            paragrafas.AddText(Me.gSaskaitosGavejas)
        End If


        ' Galutinis dokumentas

        document.UseCmykColor = True

        ' The True argument renders with Unicode text, so Lithuanian letters in labels and data
        ' are embedded in the PDF.
        Dim pdfRenderer As PdfDocumentRenderer = New PdfDocumentRenderer(True)
        pdfRenderer.Document = document
        pdfRenderer.RenderDocument()

        ' The document is rendered before this check. A missing series or number still costs the
        ' render, but writes no file, and the method returns True.
        If fakturosNumeris = "" Or fakturosSerija = "" Then
            MessageBox.Show("Nurodykite faktūros numerį ir seriją!")
        Else
            Dim serija As String = Helper.CleanInput(fakturosSerija)
            Dim numeris As String = Helper.CleanInput(fakturosNumeris)
            ' Exit Function returns False and skips the lt-LT reset at the end, leaving the thread
            ' in the FKalba culture.
            If serija = "" Or numeris = "" Then
                MessageBox.Show("Klaida apdorojant PDF failo pavadinimą. Praneškite programos autoriui.", "Klaida", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            ' The file name is the cleaned series followed by the cleaned number with no
            ' separator; series AB and number 12 give AB12.pdf in the FakturuSaugojimoKelias
            ' folder.
            Dim filename As String = serija + numeris + ".pdf"
            Dim failoKelias As String = Path.Combine(My.Settings.FakturuSaugojimoKelias, filename)

            Try
                ' Only IOException is caught here and reported as the file being open in a viewer.
                ' Other exception types propagate to the caller.
                pdfRenderer.PdfDocument.Save(failoKelias)
            Catch ex As IOException
                MessageBox.Show("Failas " + failoKelias + " jau atidarytas PDF peržiūros programoje. Uždarykite jį ir bandykite vėl.")
            End Try

            Try
                ' Opening runs even after a failed save, so it can show an older file with the
                ' same name. Failures here only show a message.
                Process.Start(failoKelias)
            Catch ex As Exception
                MessageBox.Show("Klaida atidarant PDF failą.")
            End Try


        End If

        'reverts program to Lithuanian language
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("lt-LT")
        ' Each run that reaches this point ends in lt-LT, regardless of FKalba.
        Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("lt-LT")

        Return True

    End Function

#End Region

#Region "trintiPagalSerijaIrNumeri"
    ''' <summary>
    ''' Deletes the invoice's lines first, then its header, each on its own connection, so the order
    ''' matches the lines' foreign key on the header. Both deletes always run. The result is True
    ''' only when neither threw, and matching no rows is not an error.
    ''' </summary>
    Friend Function trintiPagalSerijaIrNumeri(ByVal pasirinktosFakturosSerija As String, ByVal pasirinktosFakturosNumeris As String) As Boolean
        Dim irasytiFakt As Boolean = True
        Dim irasytiDet As Boolean = True
        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                con.Open()
                Dim sqlIns = "DELETE FROM " & EinamaImone.fakturuDetalizacijuLentele & " WHERE serija = @serija AND numeris = @numeris"
                Using cmd As New SQLiteCommand(sqlIns, con)
                    cmd.Parameters.AddWithValue("@serija", pasirinktosFakturosSerija)
                    cmd.Parameters.AddWithValue("@numeris", pasirinktosFakturosNumeris)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                irasytiDet = False
            End Try
        End Using

        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                con.Open()
                Dim sqlIns = "DELETE FROM " & EinamaImone.fakturuLentele & " WHERE serija = @serija AND numeris = @numeris"
                Using cmd As New SQLiteCommand(sqlIns, con)
                    cmd.Parameters.AddWithValue("@serija", pasirinktosFakturosSerija)
                    cmd.Parameters.AddWithValue("@numeris", pasirinktosFakturosNumeris)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                irasytiFakt = False
            End Try
        End Using
        ' And on two Booleans evaluates both sides, and the value reports success of both deletes.
        Return irasytiFakt And irasytiDet

    End Function
#End Region

    ''' <summary>
    ''' Appends the invoice-discount rows to table starting at row: discount and discounted
    ''' subtotal, then, for VAT payers, VAT, gross and, with reverse VAT, the payable amount. row is
    ''' ByRef, so the caller's variable ends at the last row written. Returns the gross for VAT
    ''' payers, otherwise the subtotal.
    ''' </summary>
    Private Function pridetiFakturosNuolaiduEilutes(ByRef row As Row, ByRef table As Table, ByVal visoSuma As Decimal, Optional ByVal arPvmMoketojas As Boolean = True) As Decimal
        row.Cells(0).MergeRight = 3
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row.Cells(0).Borders.Visible = False
        ' The label wording and the unit after the amount both follow arProcentineFakturNuolaida,
        ' so a percentage discount reads as a percentage in both places.
        If Me.arProcentineFakturNuolaida = 1 Then
            row.Cells(0).AddParagraph(My.Resources.PDFResources.nuolaidaProcentine)
        Else
            row.Cells(0).AddParagraph(My.Resources.PDFResources.nuolaida)
        End If
        row.Cells(4).Format.Alignment = ParagraphAlignment.Right
        ' The stored discount is divided by 10^tikslumas, so 1550 at 2 becomes 15.5. CStr and
        ' Decimal.Parse both use the current culture, so the decimal separator round-trips.
        Dim nuolaida As Decimal = Decimal.Parse(CStr((Me.fakturosNuolaida / (10 ^ fakturosTikslumas))))
        Dim nuolaidosString As String = String.Empty
        ' The discount prints with a minus in both cases: '-15.50' followed by the currency for a
        ' fixed amount, or by ' %' for a percentage.
        If Me.arProcentineFakturNuolaida = 0 Then
            nuolaidosString = Format(nuolaida, "-0.00")
            nuolaidosString = nuolaidosString + " " + Me.valiuta
        Else
            nuolaidosString = Format(nuolaida, "-0.00")
            nuolaidosString = nuolaidosString + " %"
        End If
        row.Cells(4).AddParagraph(nuolaidosString)

        row = table.AddRow()
        row.Cells(0).MergeRight = 3
        row.Cells(0).Format.Font.Bold = True
        row.Cells(0).Format.Alignment = ParagraphAlignment.Right
        row.Cells(0).Borders.Visible = False
        row.Cells(0).AddParagraph(My.Resources.PDFResources.sumaSuNuolaida)

        Dim sumaSuNuolaida As Decimal
        Dim sumaSuNuolaidaString As String = String.Empty
        ' A fixed discount is subtracted directly. A percentage is first turned into money on
        ' visoSuma and rounded to cents, so 200.00 at 10 % gives 200.00 - 20.00 = 180.00.
        If Me.arProcentineFakturNuolaida = 0 Then
            sumaSuNuolaida = visoSuma - nuolaida
        Else
            sumaSuNuolaida = visoSuma - Math.Round((visoSuma * nuolaida) / 100.0, 2, MidpointRounding.AwayFromZero)
        End If
        sumaSuNuolaidaString = Format(sumaSuNuolaida, "0.00")
        sumaSuNuolaidaString = sumaSuNuolaidaString + " " + Me.valiuta
        row.Cells(4).Format.Alignment = ParagraphAlignment.Right
        row.Cells(4).AddParagraph(sumaSuNuolaidaString)
        ' arPvmMoketojas decides whether VAT rows follow. Without them, the subtotal is the final
        ' amount and is what the method returns.
        If arPvmMoketojas = True Then
            'PVM
            row = table.AddRow()
            row.Cells(0).MergeRight = 3
            row.Cells(0).Format.Font.Bold = True
            row.Cells(0).Format.Alignment = ParagraphAlignment.Right
            row.Cells(0).Borders.Visible = False
            row.Cells(0).AddParagraph(My.Resources.PDFResources.pvm + " " + (Me.pvmProcentas / (10 ^ fakturosTikslumas)).ToString + " %")
            ' VAT is computed on the discounted subtotal: with tikslumas 2 and a 21 % rate stored
            ' as 2100, 180.00 * 2100 / 10^4 = 37.80.
            Dim pvmSuma As Decimal = Math.Round(sumaSuNuolaida * Me.pvmProcentas / CDec(10 ^ (fakturosTikslumas + 2)), 2, MidpointRounding.AwayFromZero)
            Dim pvmSumaString As String
            If Me.arKreditine = True Then
                pvmSumaString = Format(pvmSuma, "-0.00")
            Else
                pvmSumaString = Format(pvmSuma, "0.00")
            End If
            pvmSumaString = pvmSumaString + " " + Me.valiuta
            row.Cells(4).Format.Alignment = ParagraphAlignment.Right
            row.Cells(4).AddParagraph(pvmSumaString)

            'SUMA SU PVM
            row = table.AddRow()
            row.Cells(0).MergeRight = 3
            row.Cells(0).Format.Font.Bold = True
            row.Cells(0).Format.Alignment = ParagraphAlignment.Right
            row.Cells(0).Borders.Visible = False
            row.Cells(0).AddParagraph(My.Resources.PDFResources.sumaSuPVM)

            ' Gross is subtotal plus VAT, 180.00 + 37.80 = 217.80 in the running example, and it
            ' is the value returned to generuotiPDF.
            Dim sumaSuPVM As Decimal = sumaSuNuolaida + pvmSuma
            Dim sumaSuPVMstring As String
            If Me.arKreditine = True Then
                sumaSuPVMstring = Format(sumaSuPVM, "-0.00")
            Else
                sumaSuPVMstring = Format(sumaSuPVM, "0.00")
            End If
            sumaSuPVMstring = sumaSuPVMstring + " " + Me.valiuta
            row.Cells(4).Format.Alignment = ParagraphAlignment.Right
            row.Cells(4).AddParagraph(sumaSuPVMstring)
            ' Reverse VAT adds a payable row that repeats the subtotal string, the net after
            ' discount.
            If Me.arAtvirkstinisPvm = 1 Then
                row = table.AddRow()
                row.Cells(0).MergeRight = 3
                row.Cells(0).Format.Font.Bold = True
                row.Cells(0).Format.Alignment = ParagraphAlignment.Right
                row.Cells(0).Borders.Visible = False

                row.Cells(0).AddParagraph(My.Resources.PDFResources.sumaApmokėjimui)
                row.Cells(4).Format.Alignment = ParagraphAlignment.Right
                row.Cells(4).AddParagraph(sumaSuNuolaidaString)

            End If


            pridetiFakturosNuolaiduEilutes = sumaSuPVM
        Else
            pridetiFakturosNuolaiduEilutes = sumaSuNuolaida
        End If
    End Function

#Region "atnaujintiIDB"

    ''' <summary>
    ''' Updates the header row, deletes all of this invoice's lines and inserts them again from the
    ''' grid, in that order. All three steps run even if one fails, each on its own connection with
    ''' no shared transaction. The result is True only when all succeeded.
    ''' </summary>
    Friend Function atnaujinti() As Boolean
        Dim arAtnaujinta As Boolean = Me.atnaujintiFakturuLentele
        Dim arIstrinta As Boolean = Me.istrintiDetalizacijas
        ' Re-inserting numbers lines from 1 again, so the delete before it must clear the old rows
        ' or the (serija, numeris, eilutesnumeris) key would collide.
        Dim arIrasyta As Boolean = Me.irasytiIDetalizacijuLentele
        Return arAtnaujinta And arIstrinta And arIrasyta
    End Function

    ''' <summary>
    ''' Removes every stored line of the invoice named by the fields. That lets
    ''' irasytiIDetalizacijuLentele reuse line numbers from 1.
    ''' </summary>
    Private Function istrintiDetalizacijas() As Boolean
        Dim atnaujintiInfoTable As Boolean = True
        Using con As New SQLiteConnection(My.Settings.connectionString)
            Try
                con.Open()
                Dim sqlUpd = "DELETE FROM " & EinamaImone.fakturuDetalizacijuLentele & _
                        " WHERE serija = @serija AND numeris = @numeris"
                Using cmd As New SQLiteCommand(sqlUpd, con)
                    cmd.Parameters.AddWithValue("@serija", Me.fakturosSerija)
                    cmd.Parameters.AddWithValue("@numeris", Me.fakturosNumeris)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                atnaujintiInfoTable = False
            End Try
        End Using
        Return atnaujintiInfoTable

    End Function

    ''' <summary>
    ''' Recomputes the header totals from the grid, independently of generuotiPDF, and overwrites
    ''' each non-key header column of the row matched by series and number. It works in decimal
    ''' values and converts back to integers scaled by 10^tikslumas only for storage.
    ''' </summary>
    Private Function atnaujintiFakturuLentele() As Boolean
        Dim atnaujintiInfoTable As Boolean = True
        Dim kainaBePVM As Decimal
        Dim kiekis As Decimal
        Dim nuolaida As Decimal = 0.0
        Dim sumaBePVMdisc As Decimal = 0.0
        Dim con As New SQLiteConnection(My.Settings.connectionString)
        Try
            con.Open()
            ' For each line, price and quantity pass through Helper.stringToIntegerForDB and are
            ' divided by 10^tikslumas. Rows without discount columns add price times quantity,
            ' rounded to tikslumas places.
            For Each dr As DataGridViewRow In rows
                If dr.IsNewRow = False Then
                    'kaina
                    kainaBePVM = Helper.stringToIntegerForDB(Convert.ToString(dr.Cells("colKaina").Value), fakturosTikslumas) / (10 ^ fakturosTikslumas)
                    'kiekis
                    kiekis = Helper.stringToIntegerForDB(Convert.ToString(dr.Cells("colKiekis").Value), fakturosTikslumas) / (10 ^ fakturosTikslumas)
                    'nuolaida
                    If dr.Cells.Count = 7 Then
                        nuolaida = Helper.stringToIntegerForDB(Convert.ToString(dr.Cells("colNuolaida").Value), fakturosTikslumas) / (10 ^ fakturosTikslumas)
                        ' With a percentage line discount, the line net is the product less that
                        ' percentage, rounded to tikslumas: 12.50 * 3 at 10 % gives 37.50 - 3.75 =
                        ' 33.75. A fixed discount is taken off the already rounded product.
                        If Me.arProcentineDetalNuolaida <> 0 Then
                            sumaBePVMdisc += Math.Round(kainaBePVM * kiekis - kainaBePVM * kiekis * nuolaida / 100.0, fakturosTikslumas, MidpointRounding.AwayFromZero)
                        Else
                            sumaBePVMdisc += Decimal.Round(kainaBePVM * kiekis, fakturosTikslumas, MidpointRounding.AwayFromZero) - nuolaida
                        End If

                    Else
                        sumaBePVMdisc += Decimal.Round(kainaBePVM * kiekis, fakturosTikslumas, MidpointRounding.AwayFromZero)
                    End If
                End If
            Next

            If Me.arNuolaidaFakturai <> 0 Then
                If Me.arProcentineFakturNuolaida <> 0 Then
                    ' fakturosNuolaida holds the percentage scaled by 10^tikslumas. With tikslumas
                    ' 2 and 10 % stored as 1000: 200.00 * 1000 / 10^2 = 2000, and dividing by 100
                    ' takes 20.00 off.
                    sumaBePVMdisc -= Math.Round(sumaBePVMdisc * Me.fakturosNuolaida / 10 ^ fakturosTikslumas, fakturosTikslumas, MidpointRounding.AwayFromZero) / 100
                Else
                    ' A fixed invoice discount is unscaled and subtracted directly: 1550 with
                    ' tikslumas 2 takes off 15.50.
                    sumaBePVMdisc -= Me.fakturosNuolaida / (10 ^ fakturosTikslumas)
                End If
            End If

            'suma be pvm
            sumaBePVMdisc = Decimal.Round(sumaBePVMdisc, 2, MidpointRounding.AwayFromZero)
            ' The net was rounded to cents just above, before VAT. VAT applies only when
            ' EinamaImone.arPvmMoketojas is True. Otherwise VAT and gross are both stored as 0,
            ' not gross equal to net.
            Dim pvm As Decimal = 0.0
            Dim sumaSuPVM As Decimal = 0.0
            If EinamaImone.arPvmMoketojas = True Then
                'PVM suma
                pvm = Math.Round((sumaBePVMdisc * (Me.pvmProcentas / CDec(10 ^ (fakturosTikslumas + 2)))), 2, MidpointRounding.AwayFromZero)
                'suma su pvm
                sumaSuPVM = sumaBePVMdisc + pvm
            Else
                pvm = 0.0
                sumaSuPVM = 0.0
            End If
            ' Scaling back to integers turns 180.00 with tikslumas 2 into 18000. The product is a
            ' Double converted implicitly to Integer, so a value beyond Integer's range raises
            ' OverflowException, caught below as a failed update.
            Me.sumaBePVM = sumaBePVMdisc * (10 ^ fakturosTikslumas)
            Me.pvm = pvm * (10 ^ fakturosTikslumas)
            Me.sumaSuPVM = sumaSuPVM * (10 ^ fakturosTikslumas)

            ' arpvmsf takes the current EinamaImone.arPvmMoketojas, not the value saved earlier,
            ' so an update can change it for an existing invoice.
            Dim sqlUpd = "UPDATE " & EinamaImone.fakturuLentele & _
                    " SET pirkejas = @pirkejas, saskaitosdata = @saskaitosdata,
                                    apmokejimodata = @apmokejimodata, arapmoketa = @arapmoketa, pastaba = @pastaba, sumabepvm = @sumabepvm,
                                    pvm = @pvm, sumasupvm = @sumasupvm, arkreditine = @arkreditine, valiuta = @valiuta, arpvmsf = @arpvmsf,
                                    pvmprocentas = @pvmprocentas, nuolaidafakturai = @nuolaidafakturai, arnuolaidaprocentine = @arnuolaidaprocentine,
                                    tikslumas = @tikslumas, arisankstine = @arisankstine, aratvirkstinispvm = @aratvirkstinispvm WHERE serija = @serija AND numeris = @numeris"
            Using cmd As New SQLiteCommand(sqlUpd, con)
                cmd.CommandType = CommandType.Text
                cmd.CommandText = sqlUpd
                cmd.Connection = con
                cmd.Parameters.AddWithValue("@serija", Me.fakturosSerija)
                cmd.Parameters.AddWithValue("@numeris", Me.fakturosNumeris)
                cmd.Parameters.AddWithValue("@pirkejas", Me.gKodas)
                cmd.Parameters.AddWithValue("@saskaitosdata", Me.fakturosDataString)
                cmd.Parameters.AddWithValue("@apmokejimodata", Me.apmokejimoDataString)
                cmd.Parameters.AddWithValue("@arapmoketa", Me.arApmoketa)
                cmd.Parameters.AddWithValue("@pastaba", Me.pastabos)
                cmd.Parameters.AddWithValue("@sumabepvm", Me.sumaBePVM)
                cmd.Parameters.AddWithValue("@pvm", Me.pvm)
                cmd.Parameters.AddWithValue("@sumasupvm", Me.sumaSuPVM)
                cmd.Parameters.AddWithValue("@arkreditine", Me.arKreditine)
                cmd.Parameters.AddWithValue("@valiuta", Me.valiuta)
                cmd.Parameters.AddWithValue("@arpvmsf", EinamaImone.arPvmMoketojas)
                cmd.Parameters.AddWithValue("@pvmprocentas", Me.pvmProcentas)
                'nuolaidos
                cmd.Parameters.AddWithValue("@nuolaidafakturai", Me.fakturosNuolaida)
                cmd.Parameters.AddWithValue("@arnuolaidaprocentine", Me.arProcentineFakturNuolaida)
                cmd.Parameters.AddWithValue("@arnuolaidaprocentine", Me.arProcentineFakturNuolaida)
                cmd.Parameters.AddWithValue("@tikslumas", Me.fakturosTikslumas)
                cmd.Parameters.AddWithValue("@arisankstine", Me.arIsankstine)
                cmd.Parameters.AddWithValue("@aratvirkstinispvm", Me.arAtvirkstinisPvm)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            atnaujintiInfoTable = False
        Finally
            ' The connection is disposed in Finally because it is not in a Using block, so it
            ' closes on both the success and the failure path.
            con.Dispose()
        End Try
        Return atnaujintiInfoTable

    End Function
#End Region

#Region "irasytiIDB"

    ''' <summary>
    ''' Inserts the header and then the lines; the header goes first because the lines' foreign key
    ''' points at it. Both always run, so a failed header insert, for example a series and number
    ''' already in use, still tries the lines. True only when both succeed.
    ''' </summary>
    Friend Function irasytiIDB() As Boolean
        Dim arIrasytaFaktura As Boolean = Me.irasytiIFakturuLentele
        Dim arIrasytaDetalizacija As Boolean = Me.irasytiIDetalizacijuLentele
        Return arIrasytaFaktura And arIrasytaDetalizacija
    End Function

    Private Function irasytiIFakturuLentele() As Boolean
        'Rows savybes
        'cells(0) = pavadinimas, cells(1) = matv, cells(2) = kaina, cells(3) = kiekis, cells(4) = viso, [cells(5) = nuolaida, cells(6) = visoSuNuolaidom]
        Dim irasytiFaktura As Boolean = True
        ' Same total computation as atnaujintiFakturuLentele, followed by an INSERT of a new
        ' header row instead of an UPDATE. A series and number that already exist break the
        ' primary key and make it return False.
        Dim kainaBePVM As Decimal
        Dim kiekis As Decimal
        Dim nuolaida As Decimal = 0.0
        Dim sumaBePVMdisc As Decimal = 0.0
        Dim con As New SQLiteConnection(My.Settings.connectionString)
        Try
            con.Open()
            For Each dr As DataGridViewRow In rows
                If dr.IsNewRow = False Then
                    'kaina
                    kainaBePVM = Helper.stringToIntegerForDB(Convert.ToString(dr.Cells("colKaina").Value), fakturosTikslumas) / (10 ^ fakturosTikslumas)
                    'kiekis
                    kiekis = Helper.stringToIntegerForDB(Convert.ToString(dr.Cells("colKiekis").Value), fakturosTikslumas) / (10 ^ fakturosTikslumas)
                    'nuolaida
                    If dr.Cells.Count = 7 Then
                        nuolaida = Helper.stringToIntegerForDB(Convert.ToString(dr.Cells("colNuolaida").Value), fakturosTikslumas) / (10 ^ fakturosTikslumas)
                        If Me.arProcentineDetalNuolaida <> 0 Then
                            sumaBePVMdisc += Math.Round(kainaBePVM * kiekis - kainaBePVM * kiekis * nuolaida / 100.0, fakturosTikslumas, MidpointRounding.AwayFromZero)
                        Else
                            sumaBePVMdisc += Decimal.Round(kainaBePVM * kiekis, fakturosTikslumas, MidpointRounding.AwayFromZero) - nuolaida
                        End If

                    Else
                        sumaBePVMdisc += Decimal.Round(kainaBePVM * kiekis, fakturosTikslumas, MidpointRounding.AwayFromZero)
                    End If
                End If
            Next

            If Me.arNuolaidaFakturai <> 0 Then
                If Me.arProcentineFakturNuolaida <> 0 Then
                    ' A percentage invoice discount is computed as the discount times 100, rounded
                    ' to tikslumas, then divided by 100. 150.00 with 500 (5 %) at tikslumas 2
                    ' gives 150 * 500 / 100 = 750, then 7.50 off.
                    sumaBePVMdisc -= Math.Round(sumaBePVMdisc * Me.fakturosNuolaida / 10 ^ fakturosTikslumas, fakturosTikslumas, MidpointRounding.AwayFromZero) / 100
                Else
                    sumaBePVMdisc -= Me.fakturosNuolaida / (10 ^ fakturosTikslumas)
                End If
            End If

            'suma be pvm
            sumaBePVMdisc = Decimal.Round(sumaBePVMdisc, 2, MidpointRounding.AwayFromZero)
            Dim pvm As Decimal = 0.0
            Dim sumaSuPVM As Decimal = 0.0
            ' VAT payers get VAT on the rounded net; for others, both VAT and gross stay 0 in the
            ' stored row.
            If EinamaImone.arPvmMoketojas = True Then
                'PVM suma
                pvm = Math.Round((sumaBePVMdisc * (Me.pvmProcentas / CDec(10 ^ (fakturosTikslumas + 2)))), 2, MidpointRounding.AwayFromZero)
                'suma su pvm
                sumaSuPVM = sumaBePVMdisc + pvm
            Else
                pvm = 0.0
                sumaSuPVM = 0.0
            End If
            Me.sumaBePVM = sumaBePVMdisc * (10 ^ fakturosTikslumas)
            Me.pvm = pvm * (10 ^ fakturosTikslumas)
            Me.sumaSuPVM = sumaSuPVM * (10 ^ fakturosTikslumas)

            ' The column list matches sukurtiFakturuLentele column for column, so the two must
            ' change together.
            Dim sqlIns = "INSERT INTO " & EinamaImone.fakturuLentele & " (serija, numeris, pirkejas, saskaitosdata, apmokejimodata,
                                    arapmoketa, pastaba, sumabepvm, pvm, sumasupvm, arkreditine, valiuta, arpvmsf, pvmprocentas, nuolaidafakturai,
                                    arnuolaidaprocentine, tikslumas, arisankstine, aratvirkstinispvm)
                                    VALUES (@serija, @numeris, @pirkejas, @saskaitosdata, @apmokejimodata, @arapmoketa, @pastaba, @sumabepvm, 
                                    @pvm, @sumasupvm, @arkreditine, @valiuta, @arpvmsf, @pvmprocentas, @nuolaidafakturai, @arnuolaidaprocentine, 
                                    @tikslumas, @arisankstine, @aratvirkstinispvm)"
            Using cmd As New SQLiteCommand(sqlIns, con)
                cmd.CommandType = CommandType.Text
                cmd.CommandText = sqlIns
                cmd.Connection = con
                cmd.Parameters.AddWithValue("@serija", Me.fakturosSerija)
                cmd.Parameters.AddWithValue("@numeris", Me.fakturosNumeris)
                cmd.Parameters.AddWithValue("@pirkejas", Me.gKodas)
                cmd.Parameters.AddWithValue("@saskaitosdata", Me.fakturosDataString)
                cmd.Parameters.AddWithValue("@apmokejimodata", Me.apmokejimoDataString)
                cmd.Parameters.AddWithValue("@arapmoketa", Me.arApmoketa)
                cmd.Parameters.AddWithValue("@pastaba", Me.pastabos)
                cmd.Parameters.AddWithValue("@sumabepvm", Me.sumaBePVM)
                cmd.Parameters.AddWithValue("@pvm", Me.pvm)
                cmd.Parameters.AddWithValue("@sumasupvm", Me.sumaSuPVM)
                cmd.Parameters.AddWithValue("@arkreditine", Me.arKreditine)
                cmd.Parameters.AddWithValue("@valiuta", Me.valiuta)
                cmd.Parameters.AddWithValue("@arpvmsf", EinamaImone.arPvmMoketojas)
                cmd.Parameters.AddWithValue("@pvmprocentas", Me.pvmProcentas)
                'nuolaidos
                cmd.Parameters.AddWithValue("@nuolaidafakturai", Me.fakturosNuolaida)
                cmd.Parameters.AddWithValue("@arnuolaidaprocentine", Me.arProcentineFakturNuolaida)
                cmd.Parameters.AddWithValue("@tikslumas", Me.fakturosTikslumas)
                cmd.Parameters.AddWithValue("@arisankstine", Me.arIsankstine)
                cmd.Parameters.AddWithValue("@aratvirkstinispvm", Me.arAtvirkstinisPvm)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            irasytiFaktura = False
        Finally
            con.Dispose()
        End Try
        Return irasytiFaktura

    End Function

    ''' <summary>
    ''' Writes one row per grid line under the fields' series and number, numbered 1, 2, 3 in grid
    ''' order; gautiFakturosDetalizacijaPagalSerijaIrNumeri sorts by that number. tikslumas is
    ''' stored on each line, so reads can unscale each row by its own value. All lines share one
    ''' connection. An error stops the loop and returns False, leaving the lines already inserted.
    ''' </summary>
    Private Function irasytiIDetalizacijuLentele() As Boolean
        Dim pavadinimas As String = String.Empty
        Dim matavimoVnt As String = String.Empty
        Dim eilutesNumeris As Integer = 1
        Dim kaina As Integer
        Dim kiekis As Integer
        Dim nuolaida As Integer
        Dim irasytiDetalizacija As Boolean = True
        Dim con As New SQLiteConnection(My.Settings.connectionString)
        Try
            con.Open()
            For Each dr As DataGridViewRow In rows
                If dr.IsNewRow = False Then
                    'pavadinimas
                    If String.IsNullOrEmpty(dr.Cells("colPavadinimas").Value) Then
                        ' The cell value is converted to String for the check, so Nothing and ''
                        ' both count as empty and store ''.
                        pavadinimas = ""
                    Else
                        pavadinimas = dr.Cells("colPavadinimas").Value.ToString
                    End If
                    'matavimo vienetai
                    If String.IsNullOrEmpty(dr.Cells("colMatVnt").Value) Then
                        matavimoVnt = ""
                    Else
                        matavimoVnt = dr.Cells("colMatVnt").Value.ToString
                    End If
                    'kaina
                    If String.IsNullOrEmpty(dr.Cells("colKaina").Value) Then
                        ' Empty numeric cells store 0, while filled ones go through
                        ' Helper.stringToIntegerForDB with the invoice's tikslumas.
                        kaina = 0
                    Else
                        kaina = Helper.stringToIntegerForDB(dr.Cells("colKaina").Value.ToString, fakturosTikslumas)
                    End If
                    'kiekis
                    If String.IsNullOrEmpty(dr.Cells("colKiekis").Value) Then
                        kiekis = 0
                    Else
                        kiekis = Helper.stringToIntegerForDB(dr.Cells("colKiekis").Value.ToString, fakturosTikslumas)
                    End If
                    'nuolaida
                    If dr.Cells.Count = 7 Then
                        If String.IsNullOrEmpty(dr.Cells("colNuolaida").Value) Then
                            nuolaida = 0
                        Else
                            nuolaida = Helper.stringToIntegerForDB(dr.Cells("colNuolaida").Value.ToString, fakturosTikslumas)
                        End If
                    Else
                        nuolaida = 0
                    End If
                    Dim sqlIns2 = "INSERT INTO " & EinamaImone.fakturuDetalizacijuLentele & " (serija, numeris, eilutesnumeris, pavadinimas,
                                    matavimovnt, kaina, nuolaidaeilutei, kiekis, arnuolaidaprocentine, tikslumas)
                                    VALUES (@serija, @numeris, @eilutesnumeris, @pavadinimas, @matavimovnt, 
                                    @kaina, @nuolaidaeilutei, @kiekis, @arnuolaidaprocentine, @tikslumas)"
                    Using cmd2 As New SQLiteCommand(sqlIns2, con)
                        cmd2.CommandType = CommandType.Text
                        cmd2.CommandText = sqlIns2
                        cmd2.Connection = con
                        cmd2.Parameters.AddWithValue("@serija", Me.fakturosSerija)
                        cmd2.Parameters.AddWithValue("@numeris", Me.fakturosNumeris)
                        cmd2.Parameters.AddWithValue("@eilutesnumeris", eilutesNumeris)
                        cmd2.Parameters.AddWithValue("@pavadinimas", pavadinimas)
                        cmd2.Parameters.AddWithValue("@matavimovnt", matavimoVnt)
                        cmd2.Parameters.AddWithValue("@kaina", kaina)
                        cmd2.Parameters.AddWithValue("@nuolaidaeilutei", nuolaida)
                        cmd2.Parameters.AddWithValue("@kiekis", kiekis)
                        ' The percentage flag is stored per line from the invoice-wide
                        ' arProcentineDetalNuolaida, so every line of one invoice carries the same
                        ' flag.
                        cmd2.Parameters.AddWithValue("@arnuolaidaprocentine", Me.arProcentineDetalNuolaida)
                        cmd2.Parameters.AddWithValue("@tikslumas", fakturosTikslumas)
                        cmd2.ExecuteNonQuery()
                    End Using
                    ' The counter advances only for saved rows, so the skipped new-row placeholder
                    ' leaves no gap in the numbering.
                    eilutesNumeris += 1
                End If
            Next
        Catch ex As Exception
            irasytiDetalizacija = False
        Finally
            con.Dispose()
        End Try
        Return irasytiDetalizacija
    End Function
#End Region

End Class
