''' <summary>
''' The document kinds (Document.Word) of the documents the plug-in stores: 1 is an ordinary Office document,
''' as in Dokumentenmanagement.
''' </summary>
Public Enum GarlaRenWord
    Standard = 1
    Abbildung = 10
End Enum
