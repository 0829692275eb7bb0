' Stand-in for the SumInWords library (not served by any package registry): spells an amount in
' English words for the invoice PDF.
Public Class ConvertEnglish
    Private Shared ReadOnly ones() As String = {"", "one", "two", "three", "four", "five", "six", "seven", "eight", "nine",
        "ten", "eleven", "twelve", "thirteen", "fourteen", "fifteen", "sixteen", "seventeen", "eighteen", "nineteen"}
    Private Shared ReadOnly tens() As String = {"", "", "twenty", "thirty", "forty", "fifty", "sixty", "seventy", "eighty", "ninety"}

    ''' <summary>
    ''' Whole units in words with a capital first letter, then the currency as given, then the
    ''' cents as two digits and "ct". One thousand million or more gives "PER_DIDELIS".
    ''' </summary>
    Public Function ConvertDouble(suma As Double, valiuta As String) As String
        Dim cents As Long = CLng(Math.Round(CDec(suma) * 100D, MidpointRounding.AwayFromZero))
        Dim whole As Long = cents \ 100
        If whole >= 1000000000L Then Return "PER_DIDELIS"

        Dim words As New List(Of String)
        addGroup(words, CInt(whole \ 1000000L), "million")
        addGroup(words, CInt((whole \ 1000L) Mod 1000L), "thousand")
        addGroup(words, CInt(whole Mod 1000L), Nothing)
        If words.Count = 0 Then words.Add("zero")

        Dim text As String = String.Join(" ", words)
        Return Char.ToUpper(text(0)) & text.Substring(1) & " " & valiuta & " " & (cents Mod 100L).ToString("00") & " ct"
    End Function

    Private Shared Sub addGroup(words As List(Of String), number As Integer, scale As String)
        If number = 0 Then Return
        If number >= 100 Then words.Add(ones(number \ 100) & " hundred")
        Dim rest As Integer = number Mod 100
        If rest >= 20 Then
            words.Add(tens(rest \ 10) & If(rest Mod 10 <> 0, "-" & ones(rest Mod 10), ""))
        ElseIf rest > 0 Then
            words.Add(ones(rest))
        End If
        If scale IsNot Nothing Then words.Add(scale)
    End Sub
End Class
