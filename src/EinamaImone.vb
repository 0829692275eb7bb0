''' <summary>
''' The company chosen in Login (or just created in NaujaImone): its requisites from Imones and
''' the names of its own recipient, invoice and invoice detail tables.
''' </summary>
Module EinamaImone
    Friend imonesKodas As String
    Friend gavejuLentele As String
    Friend fakturuLentele As String
    Friend fakturuDetalizacijuLentele As String
    Friend pavadinimas As String
    Friend pvmKodas As String
    Friend adresas As String
    Friend bankas As String
    Friend bankoKodas As String
    Friend bankoSaskaita As String
    Friend telefonas As String
    Friend elPastas As String
    Friend arFizinisAsmuo As String '"0" arba "1", kaip nuskaityta iš Imones
    Friend pasirasantysis As String
    Friend pareigos As String
    Friend kaipVadinti As String
    Friend arPvmMoketojas As Boolean
End Module
