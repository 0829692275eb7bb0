Imports System.Data.SQLite
''' <summary>
''' Upgrades the chosen company's tables made by older versions: each patikrinti... tells whether
''' a column is there, each prideti... adds it with a default that lets old rows load.
''' </summary>
Module AlterTable

    ''' <summary>
    ''' True when the table has the column. Any error gives False.
    ''' </summary>
    Private Function arYraLaukelis(lentele As String, laukelis As String) As Boolean
        ' Each call opens its own connection, closed by Using; Open and the query sit inside the
        ' Try, so an unreadable or missing database file gives False instead of an exception.
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()
                Using myCommand As New SQLiteCommand("PRAGMA table_info(" & lentele & ")", connection)
                    Using myReader As SQLiteDataReader = myCommand.ExecuteReader()
                        While myReader.Read()
                            ' Case is ignored as SQLite ignores it in column names, so a column
                            ' created as Tikslumas counts as present.
                            If String.Equals(myReader("name").ToString(), laukelis, StringComparison.OrdinalIgnoreCase) Then
                                Return True
                            End If
                        End While
                    End Using
                End Using
                Return False
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Adds the column where it is missing. Any error gives False.
    ''' </summary>
    Private Function pridetiLaukeli(lentele As String, laukelis As String, apibrezimas As String) As Boolean
        ' Checking first lets a second call on an upgraded table return True without running
        ' ALTER, which would fail on a duplicate column; a check that fails with an error also
        ' leads on to an add attempt.
        If arYraLaukelis(lentele, laukelis) Then Return True
        Using connection As New SQLiteConnection(My.Settings.connectionString)
            Try
                connection.Open()
                ' apibrezimas follows the name as type and default; with INTEGER DEFAULT 2 every
                ' row already in the table reads 2 in the new column.
                Dim SQL_query = "ALTER TABLE " & lentele & " ADD COLUMN " & laukelis & " " & apibrezimas
                Using myCommand As New SQLiteCommand(SQL_query, connection)
                    myCommand.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    Public Function patikrintiLaukeliTikslumas() As Boolean
        ' And rather than AndAlso evaluates both checks; the result is True only when both tables
        ' have the column.
        Return arYraLaukelis(EinamaImone.fakturuLentele, "tikslumas") And
            arYraLaukelis(EinamaImone.fakturuDetalizacijuLentele, "tikslumas")
    End Function

    Public Function pridetiLaukeliTikslumas() As Boolean
        Return pridetiLaukeli(EinamaImone.fakturuLentele, "tikslumas", "INTEGER DEFAULT 2") And
            pridetiLaukeli(EinamaImone.fakturuDetalizacijuLentele, "tikslumas", "INTEGER DEFAULT 2")
    End Function

    Public Function patikrintiLaukeliArIsankstine() As Boolean
        Return arYraLaukelis(EinamaImone.fakturuLentele, "arisankstine")
    End Function

    Public Function pridetiLaukeliArIsankstine() As Boolean
        Return pridetiLaukeli(EinamaImone.fakturuLentele, "arisankstine", "INTEGER DEFAULT 0")
    End Function

    Public Function patikrintiLaukeliArAtvirkstinisPvm() As Boolean
        Return arYraLaukelis(EinamaImone.fakturuLentele, "aratvirkstinispvm")
    End Function

    Public Function pridetiLaukeliArAtvirkstinisPvm() As Boolean
        Return pridetiLaukeli(EinamaImone.fakturuLentele, "aratvirkstinispvm", "INTEGER DEFAULT 0")
    End Function
End Module
