''' <summary>
''' The 16 command ids registered in Addin.OnConnectToEnvironment; the member count fixes how
''' many commands there are.
''' </summary>
Public Enum FFEdgeCommand
    Metadaten = 0
    ImportExport = 1
    Kategorisierung = 2
    Schriftkopf = 3
    Massstab = 4
    SpeichernUnter = 5
    Revision = 6
    LinkAustauschen = 7
    KopieSpeichernUnter = 8
    DateinamenReservieren = 9
    Pruefung = 10
    Freigabe = 11
    InDB = 12
    FFViewer = 13
    Fehlersuchmodus = 14
    Ueber = 15
End Enum
