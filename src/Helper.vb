Imports System.Text.RegularExpressions
Module Helper
    ''' <summary>
    ''' This is shared module state. stringToIntegerForDB overwrites it, and stringToDecimal divides
    ''' by whatever value was set last.
    ''' </summary>
    Private fakturosTikslumas As Integer = 2

    Private Function stringToInteger(stringToConvert As String) As Integer
        Dim formatedString = Replace(stringToConvert, ",", "") 'Replace comma with empty string
        'First cast to int; text that does not parse as Integer throws
        Return Integer.Parse(formatedString)
    End Function

    Private Function formatString(stringToFormat As String) As String
        ' This assumes a culture whose decimal separator is a comma. Digit grouping is off, so the
        ' only comma left is the decimal one. For example "12.5" becomes "12,5" and then "12,50".
        Return FormatNumber(Replace(stringToFormat, ".", ","), fakturosTikslumas, TriState.True, TriState.False, TriState.False)
    End Function

    Public Function stringToDecimal(stringToConvert As String) As Decimal
        Dim resultInteger = stringToInteger(formatString(stringToConvert))

        ' At precision 2, "12.5" gives 1250, and 1250 / 10^2 = 12.5.
        Return resultInteger / (10 ^ fakturosTikslumas)
    End Function

    Public Function stringToIntegerForDB(stringToConvert As String, Optional tikslumas As Integer = 2) As Integer
        ' Nothing is not accepted here, because Trim throws. A blank string is treated as "0",
        ' which gives 0.
        If stringToConvert.Trim = "" Then
            stringToConvert = "0"
        End If
        fakturosTikslumas = tikslumas
        ' Returns the amount scaled by 10^tikslumas. For example "7,3" at precision 2 gives 730.
        ' Amounts whose scaled value exceeds 2147483647 cannot be parsed as Integer and throw.
        Return stringToInteger(formatString(stringToConvert))
    End Function

    Public Function padWithZero(month As Integer, Optional day As Integer = 0) As String()
        ' Bounds 0 to 2 give three slots, and only slots 0 and 1 are filled. For example (3, 7)
        ' gives "03" and "07", and the default day 0 gives "00".
        Dim padded(2) As String
        If month < 10 Then
            padded(0) = "0" + month.ToString()
        Else
            padded(0) = month.ToString()
        End If
        If day < 10 Then
            padded(1) = "0" + day.ToString()
        Else
            padded(1) = day.ToString()
        End If

        Return padded
    End Function

    Public Sub gautiFakturosForma(ByRef faktura As Fakturos)
        Dim openedForms = Application.OpenForms.OfType(Of Fakturos)()
        ' faktura is left unchanged when no Fakturos form is open. When several are open, the
        ' first one is taken.
        If openedForms.Count() <> 0 Then
            faktura = openedForms.FirstOrDefault()
        End If
    End Sub

    ''' <summary>
    ''' Tikrina, ar duomenų bazės reikšmė gali būti į faktūrą talpinama ir už konteksto ribų
    ''' </summary>
    ''' <param name="strIn">Tikrinama reikšmė</param>
    ''' <returns>Leistinai filtruota reikšmė</returns>
    ''' <remarks>https://stackoverflow.com/questions/6323160/how-to-strip-all-non-alphanumeric-characters-from-a-string-in-vb-net</remarks>
    Public Function CleanInput(ByVal strIn As String) As String
        ' \w also keeps underscores and letters outside ASCII, while spaces and other punctuation
        ' are removed.
        Try
            ' Replace invalid characters with empty strings.
            Return Regex.Replace(strIn, "[^\w\.@-]", "")
            ' If we timeout when replacing invalid characters,
            ' we should return Empty.
        Catch e As RegexMatchTimeoutException
            Return String.Empty
        End Try
    End Function
End Module
