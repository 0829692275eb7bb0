' Holds one company's identifying, bank, contact and signer details in Friend fields and persists
' them in the SQLite table Imones. Callers fill the fields through the full constructor, then
' insert them as a new row or update the row whose kodas matches, so kodas is what ties an object
' to its row. Table existence is checked through sqlite_master, and the table is created with a
' fixed column order that a subclass reuses for its own table. The creating, inserting and
' updating methods are Overridable so a subclass can run the same statements against another
' table. Each method opens and disposes its own connection from My.Settings.connectionString.
Imports System.Data.SQLite
Public Class Imone
    ''' <summary>
    ''' Holds 1 for a natural person and 0 otherwise; the full constructor sets it from a Boolean
    ''' and it is written unchanged to the INTEGER column arfizinisasmuo.
    ''' </summary>
    Friend arFizinis As Integer '0-false, 1-true
    Friend kaipVadinti As String
    Friend pavadinimas As String
    Friend pasirasantysis As String 'tekste nurodytas žmogus, pasirašęs sąskaitą
    Friend pasirasanciojoPareigos As String 'Nurodomos tų, kurie sąskaitą pasirašo, pareigos
    ''' <summary>
    ''' kodas is the table's primary key and the value every update uses to find its row, so it must
    ''' be set and unique before an insert.
    ''' </summary>
    Friend kodas As String
    Friend pvmKodas As String
    Friend adresas As String
    Friend bankas As String
    Friend bankoKodas As String
    Friend bankoSaskaita As String
    Friend telefonas As String
    Friend elPastas As String

    ''' <summary>
    ''' Leaves all fields Nothing and arFizinis at 0, which is enough for calls that read no fields,
    ''' such as arEgzistuojaImoniuLentele, sukurtiImoniuLentele and gautiImoniuSarasa.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(pavadinimas As String, kodas As String, pvmKodas As String, adresas As String, bankas As String,
                   bankoKodas As String, bankoSaskaita As String, telefonas As String, elPastas As String,
                   arFizinis As Boolean, pasirasantysis As String, pasirasanciojoPareigos As String, kaipVadinti As String)
        Me.pavadinimas = pavadinimas
        Me.kodas = kodas
        Me.pvmKodas = pvmKodas
        Me.adresas = adresas
        Me.bankas = bankas
        Me.bankoKodas = bankoKodas
        Me.bankoSaskaita = bankoSaskaita
        Me.telefonas = telefonas
        Me.elPastas = elPastas

        ' Converts the Boolean to the 0/1 form kept in arFizinis; for example True becomes 1 and
        ' False becomes 0.
        If arFizinis Then
            Me.arFizinis = 1
        Else
            Me.arFizinis = 0
        End If

        Me.pasirasantysis = pasirasantysis
        Me.pasirasanciojoPareigos = pasirasanciojoPareigos
        Me.kaipVadinti = kaipVadinti
    End Sub

    ''' <summary>
    ''' Patikrina, ar egzistuoja pradinių įmonių lentelė
    ''' </summary>
    ''' <returns>Jei egzistuoja true, kitu atveju false</returns>
    Public Function arEgzistuojaImoniuLentele() As Boolean
        ' Looks in sqlite_master for a table named Imones only; the receivers' table is not
        ' checked. connection.Open sits outside any Try, so a failure to open reaches the caller
        ' unchanged.
        Dim result As Boolean = True
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Dim myReader As SQLiteDataReader
            connection.Open()
            Dim SQL_query = "SELECT name FROM sqlite_master WHERE type='table' AND name='Imones'"
            Using myCommand As New SQLiteCommand(SQL_query, connection)
                Try
                    myReader = myCommand.ExecuteReader()
                Catch e As SQLiteException
                    ' On an SQLiteException the user is told the chosen file is missing or not a
                    ' database, the Nustatymai dialog is shown modally to pick another, and
                    ' Application.Exit is called.
                    MessageBox.Show("Pasirinktas failas neegzistuoja arba ne duomenų bazė! Pasirinkite duomenų bazę iš naujo.", "Klaida", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Nustatymai.ShowDialog()
                    Application.Exit()
                End Try
                ' Application.Exit returns to this code, so this block still runs. HasRows alone
                ' decides the answer without calling Read: one row means the table exists. With no
                ' reader, HasRows throws, the catch leaves the Try and the function reaches its
                ' end without Return, which yields False.
                Try
                    'cant read in nulinio ilgio dataset (No row)
                    If myReader.HasRows Then
                        result = True
                    Else
                        result = False
                    End If
                    myReader.Close()
                    Return result
                Catch e As Exception
                    Exit Try
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Updates the Imones row matched by kodas with all other fields, leaving kodas unchanged. Zero
    ''' matched rows still return True, while any exception returns False; Gavejas overrides this to
    ''' target its own table.
    ''' </summary>
    Friend Overridable Function atnaujinti() As Boolean
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()
                Dim SQL_query = "UPDATE Imones SET pavadinimas = @pavadinimas, 
                    pvmkodas = @pvmkodas, adresas = @adresas, bankas = @bankas, 
                    bankokodas = @bankokodas, bankosaskaita = @bankosaskaita, telefonas = @telefonas, elpastas = @elpastas, 
                    arfizinisasmuo = @arfizinisasmuo, pasirasantysis = @pasirasantysis, pareigos = @pareigos, kaipvadinti = @kaipvadinti
                    WHERE kodas = @kodas"

                Using myCommand As New SQLiteCommand(SQL_query, connection)
                    myCommand.CommandType = CommandType.Text
                    myCommand.CommandText = SQL_query
                    myCommand.Connection = connection

                    myCommand.Parameters.AddWithValue("@pavadinimas", pavadinimas)
                    myCommand.Parameters.AddWithValue("@kodas", kodas)
                    myCommand.Parameters.AddWithValue("@pvmkodas", pvmKodas)
                    myCommand.Parameters.AddWithValue("@adresas", adresas)
                    myCommand.Parameters.AddWithValue("@bankas", bankas)
                    myCommand.Parameters.AddWithValue("@bankokodas", bankoKodas)
                    myCommand.Parameters.AddWithValue("@bankosaskaita", bankoSaskaita)
                    myCommand.Parameters.AddWithValue("@telefonas", telefonas)
                    myCommand.Parameters.AddWithValue("@elpastas", elPastas)
                    myCommand.Parameters.AddWithValue("@arfizinisasmuo", arFizinis)
                    myCommand.Parameters.AddWithValue("@pasirasantysis", pasirasantysis)
                    myCommand.Parameters.AddWithValue("@pareigos", pasirasanciojoPareigos)
                    myCommand.Parameters.AddWithValue("@kaipvadinti", kaipVadinti)
                    myCommand.ExecuteNonQuery()
                End Using

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Inserts the fields as a new Imones row; a duplicate kodas breaks the PRIMARY KEY, the insert
    ''' throws and False is returned. The fields should be filled first, since they are bound
    ''' exactly as they stand.
    ''' </summary>
    Friend Overridable Function iterptiIDB() As Boolean
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()
                Dim SQL_query = "INSERT INTO Imones (pavadinimas, kodas, pvmkodas, adresas, bankas, bankokodas, bankosaskaita,
                                    telefonas, elpastas, arfizinisasmuo, pasirasantysis, pareigos, kaipvadinti)
                                    VALUES (@pavadinimas, @kodas, @pvmkodas, @adresas, @bankas, @bankokodas, @bankosaskaita, @telefonas, @elpastas,
                                    @arfizinisasmuo, @pasirasantysis, @pareigos, @kaipvadinti)"

                Using myCommand As New SQLiteCommand(SQL_query, connection)
                    myCommand.CommandType = CommandType.Text
                    myCommand.CommandText = SQL_query
                    myCommand.Connection = connection

                    myCommand.Parameters.AddWithValue("@pavadinimas", pavadinimas)
                    myCommand.Parameters.AddWithValue("@kodas", kodas)
                    myCommand.Parameters.AddWithValue("@pvmkodas", pvmKodas)
                    myCommand.Parameters.AddWithValue("@adresas", adresas)
                    myCommand.Parameters.AddWithValue("@bankas", bankas)
                    myCommand.Parameters.AddWithValue("@bankokodas", bankoKodas)
                    myCommand.Parameters.AddWithValue("@bankosaskaita", bankoSaskaita)
                    myCommand.Parameters.AddWithValue("@telefonas", telefonas)
                    myCommand.Parameters.AddWithValue("@elpastas", elPastas)
                    myCommand.Parameters.AddWithValue("@arfizinisasmuo", arFizinis)
                    myCommand.Parameters.AddWithValue("@pasirasantysis", pasirasantysis)
                    myCommand.Parameters.AddWithValue("@pareigos", pasirasanciojoPareigos)
                    myCommand.Parameters.AddWithValue("@kaipvadinti", kaipVadinti)

                    myCommand.ExecuteNonQuery()
                End Using

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Creates Imones with kodas as primary key. If the table already exists, CREATE TABLE throws
    ''' and the result is False, so arEgzistuojaImoniuLentele is the way to tell the two cases
    ''' apart.
    ''' </summary>
    Public Overridable Function sukurtiImoniuLentele() As Boolean
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()

                Dim SQL_query = "CREATE TABLE Imones (pavadinimas TEXT NOT NULL, kodas TEXT PRIMARY KEY NOT NULL, 
                                pvmkodas TEXT, adresas TEXT, bankas TEXT, bankokodas TEXT, 
                                bankosaskaita TEXT, telefonas TEXT, elpastas TEXT, arfizinisasmuo INTEGER NOT NULL,
                                pasirasantysis TEXT, pareigos TEXT, kaipvadinti TEXT)"

                Using myCommand As New SQLiteCommand(SQL_query, connection)
                    myCommand.ExecuteNonQuery()
                End Using

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns one pair of kodas to pavadinimas for each Imones row, in the order SQLite yields
    ''' them. An empty table gives Nothing rather than an empty list, so callers must check for
    ''' Nothing before iterating.
    ''' </summary>
    Friend Function gautiImoniuSarasa() As List(Of KeyValuePair(Of String, String))
        Dim result As List(Of KeyValuePair(Of String, String)) = Nothing
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()

                'Imtis kodus ir gavėjus
                Dim SQL_query = "SELECT kodas, pavadinimas FROM Imones"

                Using myCommand As New SQLiteCommand(SQL_query, connection)
                    Dim myReader As SQLiteDataReader = myCommand.ExecuteReader()

                    If myReader.HasRows Then
                        result = New List(Of KeyValuePair(Of String, String))
                        While myReader.Read()
                            result.Add(New KeyValuePair(Of String, String)(myReader.GetValue(0).ToString(),
                                                                            myReader.GetValue(1).ToString()))
                        End While
                    End If
                    myReader.Close()
                End Using
            Catch ex As Exception
                ' Unlike the other methods here, errors are rethrown to the caller instead of
                ' being turned into a return value; the Using block still disposes the connection.
                Throw
            End Try
        End Using

        Return result

    End Function
End Class
