' Sets a period covering the whole previous calendar month in two date pickers when the form
' loads. The generate button writes an iSAF file holding only a header with its file version as
' XML, into the folder from settings, named after that month.
Imports System.IO
Imports System.Xml.Serialization

Public Class iSAFForma
  Dim metai As Integer
  Dim menuo As Integer
  Dim diena As Integer = 1

  Private Sub btnGeneruotiISAF_Click(sender As Object, e As EventArgs) Handles btnGeneruotiISAF.Click
    Dim isafBodyFail As New iSAFFile
    Dim isafHead As New Header
    Dim isafFileDescription As New FileDescription


    isafBodyFail.Header = isafHead

    isafFileDescription.FileVersion = ISAFFileVersion.iSAF12
    isafBodyFail.Header.FileDescription = isafFileDescription

    Dim serialazeris As XmlSerializer = New XmlSerializer(GetType(iSAFFile))
    ' The month is not zero-padded, so month 3 gives "_3.xml".
    Dim failoVardas = "israsytos_fakturos_" + metai.ToString + "_" + menuo.ToString + ".xml"
    Dim tarpinis As New StreamWriter(System.IO.Path.Combine(My.Settings.iSAFFailoKelias, failoVardas))

    serialazeris.Serialize(tarpinis, isafBodyFail)
    tarpinis.Close()
  End Sub

  Private Sub iSAFForma_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' Month 1 rolls back to month 12 of the previous year.
    If DateTime.Now.Month = 1 Then
      metai = DateTime.Now.Year - 1
    Else
      metai = DateTime.Now.Year
    End If

    If DateTime.Now.Month = 1 Then
      menuo = 12
    Else
      menuo = DateTime.Now.Month - 1
    End If

    dateLaikotarpioPradzia.Value = New DateTime(metai, menuo, 1)
    ' DaysInMonth supplies the last day, for example 28 or 29 for month 2.
    dateLaikotarpioPabaiga.Value = New DateTime(metai, menuo, DateTime.DaysInMonth(metai, menuo))

  End Sub

  Private Sub btnRodyti_Click(sender As Object, e As EventArgs) Handles btnRodyti.Click
  End Sub
End Class
