' Keeps receiver records in a second SQLite table that shares the Imones column layout, reusing
' the fields and constructors inherited from Imone. Every statement here takes its table name from
' EinamaImone.gavejuLentele, so each call acts on whichever table that value names at that moment.
' Each method opens its own connection from My.Settings.connectionString, runs one statement and
' disposes the connection, so no connection state is shared between calls. The table must first be
' created through sukurtiImoniuLentele before inserts, updates, lookups or deletes can succeed.
' Write methods report any failure as False, while lookups fall back to empty results instead of
' raising errors.
Imports System.Data.SQLite
''' <summary>
''' Klientų klasė
''' </summary>
Public Class Gavejas
    Inherits Imone

    ''' <summary>
    ''' Leaves every inherited field Nothing and arFizinis at 0, so iterptiIDB and atnaujinti should
    ''' be called only after the fields are filled, because both bind those fields directly.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(pavadinimas As String, kodas As String, pvmKodas As String, adresas As String, bankas As String,
                   bankoKodas As String, bankoSaskaita As String, telefonas As String, elPastas As String,
                   arFizinis As Boolean, pasirasantysis As String, pasirasanciojoPareigos As String, kaipVadinti As String)
        ' Hands all field storage to the Imone constructor, which turns the Boolean arFizinis into
        ' 1 or 0 for the INTEGER column, so a natural person is stored as 1.
        MyBase.New(pavadinimas, kodas, pvmKodas, adresas, bankas, bankoKodas, bankoSaskaita, telefonas, elPastas, arFizinis, pasirasantysis, pasirasanciojoPareigos, kaipVadinti)
    End Sub

    'overloaded
    Public Overrides Function sukurtiImoniuLentele() As Boolean
        ' Creates the receivers' table with the same thirteen columns, in the same order, as
        ' Imones, with kodas as primary key; if the table already exists CREATE TABLE throws, the
        ' catch returns False, so False does not by itself mean the table is missing.
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()

                ' The table name is joined into the SQL text because parameters can bind only
                ' values, not identifiers such as table names.
                Dim SQL_query = "CREATE TABLE " + EinamaImone.gavejuLentele + " (pavadinimas TEXT NOT NULL, 
                                kodas TEXT PRIMARY KEY NOT NULL, 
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
    ''' Inserts the current field values as a new row; a kodas already present breaks the PRIMARY
    ''' KEY, the insert throws and False is returned, the same as for any other failure such as a
    ''' missing table.
    ''' </summary>
    Friend Overrides Function iterptiIDB() As Boolean
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()
                Dim SQL_query = "INSERT INTO " + EinamaImone.gavejuLentele + " (pavadinimas, kodas, pvmkodas, adresas, bankas, bankokodas, bankosaskaita,
                                    telefonas, elpastas, arfizinisasmuo, pasirasantysis, pareigos, kaipvadinti)
                                    VALUES (@pavadinimas, @kodas, @pvmkodas, @adresas, @bankas, @bankokodas, @bankosaskaita, @telefonas, @elpastas,
                                    @arfizinisasmuo, @pasirasantysis, @pareigos, @kaipvadinti)"

                Using myCommand As New SQLiteCommand(SQL_query, connection)
                    myCommand.CommandType = CommandType.Text
                    myCommand.CommandText = SQL_query
                    myCommand.Connection = connection

                    ' Each parameter name must match a placeholder in the statement; arFizinis
                    ' goes in as the 0/1 Integer kept by Imone.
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
    ''' Updates the row whose kodas equals this object's kodas, and kodas itself is never changed.
    ''' When no row matches, ExecuteNonQuery affects zero rows without error and True is still
    ''' returned, so True does not prove the receiver existed.
    ''' </summary>
    Friend Overrides Function atnaujinti() As Boolean
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()
                Dim SQL_query = "UPDATE " + EinamaImone.gavejuLentele + " SET pavadinimas = @pavadinimas, 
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
    ''' Gauna gavėją pagal kodą.
    ''' </summary>
    ''' <param name="imonesKodas">Gavėjo kodas</param>
    ''' <remarks>Jei gavėjas nerastas, grąžina tuščių reikšmių masyvą</remarks>
    Public Function gautiGavejaPagalKoda(imonesKodas As String) As Object()
        ' Thirteen columns are selected but the array has fourteen slots (indexes 0 to 13);
        ' GetValues copies only as many values as there are columns, so slot 13 stays Nothing.
        ' With the table built by sukurtiImoniuLentele, index 0 is pavadinimas, 1 kodas, 9
        ' arfizinisasmuo and 12 kaipvadinti.
        Dim result(13) As Object
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()

                Dim SQL_query = "SELECT * FROM " + EinamaImone.gavejuLentele + " WHERE kodas = @kodas"

                Using myCommand As New SQLiteCommand(SQL_query, connection)
                    myCommand.Parameters.AddWithValue("@kodas", imonesKodas)
                    Dim myReader As SQLiteDataReader = myCommand.ExecuteReader()
                    ' Only the first matching row is read; kodas is the primary key, so at most
                    ' one row can match.
                    myReader.Read()

                    ' With no match, or when an exception is swallowed below, every slot stays
                    ' Nothing and the caller gets that array rather than an error.
                    If myReader.HasRows Then
                        myReader.GetValues(result)
                    End If

                    myReader.Close()
                End Using
            Catch ex As Exception
            End Try
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Gauna gavėjo pavadinimą pagal kodą.
    ''' </summary>
    ''' <param name="imonesKodas">Gavėjo kodas</param>
    ''' <remarks> Jei gavėjas nerastas, grąžina tuščią eilutę</remarks>
    Public Function gautiPavadinimaPagalKoda(imonesKodas As String) As String
        ' Stays the empty string when kodas is unknown or any error is caught; pavadinimas is NOT
        ' NULL in the table, so a found row always hands CStr a real value.
        Dim result = String.Empty
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()

                Dim SQL_query = "SELECT pavadinimas FROM " + EinamaImone.gavejuLentele + " WHERE kodas = @kodas"

                Using myCommand As New SQLiteCommand(SQL_query, connection)
                    myCommand.Parameters.AddWithValue("@kodas", imonesKodas)
                    Dim myReader As SQLiteDataReader = myCommand.ExecuteReader()
                    myReader.Read()

                    If myReader.HasRows Then
                        result = CStr(myReader.GetValue(0))
                    End If

                    myReader.Close()
                End Using
            Catch ex As Exception
            End Try
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Deletes the receiver with the given kodas. A kodas that matches nothing deletes zero rows
    ''' and still returns True; only an exception, such as a missing table, gives False.
    ''' </summary>
    Public Function trintiPagalKoda(pasirinktosImonesKodas As String) As Boolean
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()
                Dim SQL_query = "DELETE FROM " + EinamaImone.gavejuLentele + " WHERE kodas = @kodas"

                Using myCommand As New SQLiteCommand(SQL_query, connection)
                    myCommand.Parameters.AddWithValue("@kodas", pasirinktosImonesKodas)
                    myCommand.ExecuteNonQuery()
                End Using

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

End Class
