''' <summary>
''' Shows the log text of an import in a read-only, scrollable text box.
''' </summary>
Public Class FInfoLog

End Class
