' Stand-in for the SumInWords library (not served by any package registry): spells an amount in
' Lithuanian words for the invoice PDF.
Public Class ConvertLithuanian
    Private Shared ReadOnly vienetai() As String = {"", "vienas", "du", "trys", "keturi", "penki", "šeši", "septyni", "aštuoni", "devyni",
        "dešimt", "vienuolika", "dvylika", "trylika", "keturiolika", "penkiolika", "šešiolika", "septyniolika", "aštuoniolika", "devyniolika"}
    Private Shared ReadOnly desimtys() As String = {"", "", "dvidešimt", "trisdešimt", "keturiasdešimt", "penkiasdešimt", "šešiasdešimt",
        "septyniasdešimt", "aštuoniasdešimt", "devyniasdešimt"}

    ''' <summary>
    ''' Whole units in words with a capital first letter, then the currency as given, then the
    ''' cents as two digits and "ct". One thousand million or more gives "PER_DIDELIS".
    ''' </summary>
    Public Function ConvertDouble(suma As Double, valiuta As String) As String
        Dim centai As Long = CLng(Math.Round(CDec(suma) * 100D, MidpointRounding.AwayFromZero))
        Dim sveikoji As Long = centai \ 100
        If sveikoji >= 1000000000L Then Return "PER_DIDELIS"

        Dim zodziai As New List(Of String)
        pridetiGrupe(zodziai, CInt(sveikoji \ 1000000L), "milijonas", "milijonai", "milijonų")
        pridetiGrupe(zodziai, CInt((sveikoji \ 1000L) Mod 1000L), "tūkstantis", "tūkstančiai", "tūkstančių")
        pridetiGrupe(zodziai, CInt(sveikoji Mod 1000L), Nothing, Nothing, Nothing)
        If zodziai.Count = 0 Then zodziai.Add("nulis")

        Dim tekstas As String = String.Join(" ", zodziai)
        Return Char.ToUpper(tekstas(0)) & tekstas.Substring(1) & " " & valiuta & " " & (centai Mod 100L).ToString("00") & " ct"
    End Function

    Private Shared Sub pridetiGrupe(zodziai As List(Of String), skaicius As Integer, vienaskaita As String, daugiskaita As String, kilmininkas As String)
        If skaicius = 0 Then Return
        Dim simtai As Integer = skaicius \ 100
        Dim likutis As Integer = skaicius Mod 100
        If simtai = 1 Then
            zodziai.Add("vienas šimtas")
        ElseIf simtai > 1 Then
            zodziai.Add(vienetai(simtai) & " šimtai")
        End If
        If likutis >= 20 Then
            zodziai.Add(desimtys(likutis \ 10))
            If likutis Mod 10 <> 0 Then zodziai.Add(vienetai(likutis Mod 10))
        ElseIf likutis > 0 Then
            zodziai.Add(vienetai(likutis))
        End If
        If vienaskaita Is Nothing Then Return
        ' 1, 21, 101 ... take the singular; 0 and 10 to 19 at the end take the genitive plural.
        If likutis Mod 10 = 1 And likutis <> 11 Then
            zodziai.Add(vienaskaita)
        ElseIf likutis Mod 10 = 0 Or (likutis >= 10 And likutis <= 19) Then
            zodziai.Add(kilmininkas)
        Else
            zodziai.Add(daugiskaita)
        End If
    End Sub
End Class
