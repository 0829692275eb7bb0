Imports System.Xml

Public Class iSAFTests
    <Fact>
    Public Sub GeneruotiRasoISAF12Faila()
        NaujaDuomenuBaze()
        ' A fresh directory ensures that only this run's output can satisfy the Load below.
        Dim katalogas As String = Path.Combine(Path.GetTempPath(), "isaf-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(katalogas)
        Faktura2016.My.MySettings.Default.iSAFFailoKelias = katalogas
        Dim praeitas As Date = Date.Now.AddMonths(-1)

        Dim forma As New iSAFForma
        forma.Show()
        forma.btnGeneruotiISAF.PerformClick()
        forma.Dispose()

        ' The name uses the previous month without zero padding, so a run in month 1 of year Y
        ' expects israsytos_fakturos_(Y−1)_12.xml.
        Dim failas As String = Path.Combine(katalogas, "israsytos_fakturos_" & praeitas.Year & "_" & praeitas.Month & ".xml")
        Dim dokumentas As New XmlDocument
        dokumentas.Load(failas)
        Dim vardai As New XmlNamespaceManager(dokumentas.NameTable)
        ' The elements sit in this namespace, so the XPath matches nothing unless the isaf prefix
        ' is bound to it.
        vardai.AddNamespace("isaf", "http://www.vmi.lt/cms/imas/isaf")
        Assert.Equal("iSAF1.2", dokumentas.SelectSingleNode("/isaf:iSAFFile/isaf:Header/isaf:FileDescription/isaf:FileVersion", vardai).InnerText)
    End Sub
End Class
