Imports System.IO
Imports TORTERIO.XMLStructure

''' <summary>
''' Analyses the head of one GemDat export file (OG267_&lt;TABLE&gt;.txt) for ImmportGemDatDatenQuabeno: the
''' column names and widths, how many physical lines one record takes, where the records start, and whether
''' every column is listed for the table in DI_GEMDAT.TableColNames.
''' The head holds one line of column names and below it one line of dashes per physical line of a record;
''' the dashes give each column's width, columns are parted by one character. The first line of a record
''' starts with the marker "$~A~$" and a separator, further lines of a record start at their first character.
''' </summary>
Public Class AnalyseHeader
    Private Const Marker As String = "$~A~$"

    Public Property Logging As String = ""
    Public Property FilePruefungBestanden As Boolean
    Public Property LeereZeile As Boolean
    Public Property Tabellenname As String
    Public Property SpalteLaenge As New Dictionary(Of String, Integer)
    Public Property FilenameMitPfad As String
    Public Property StartRowImportAT As Integer
    Public Property AnzahlDerSpaltenErsteZeile As Integer
    Public Property AnzahlDerSpaltenZweiteZeile As Integer
    Public Property DoppelteUeberschriften As Boolean
    Public Property DreifacheUeberschriften As Boolean

    Public Sub ControlHeader(ds As TORTERIODataSource, fileName As String)
        FilenameMitPfad = fileName
        Dim name = Path.GetFileNameWithoutExtension(fileName)
        Tabellenname = name.Substring(name.IndexOf("_"c) + 1)
        Dim lines = File.ReadAllLines(fileName, System.Text.Encoding.Default)
        Dim firstRecord = Array.FindIndex(lines, Function(l) l.Contains(Marker))
        LeereZeile = firstRecord < 0
        Dim headEnd = If(LeereZeile, lines.Length, firstRecord)
        StartRowImportAT = headEnd + 1

        ' Each line of dashes describes one physical line of a record; the line above it holds the names.
        Dim recordLine = 0
        For i = 1 To headEnd - 1
            If lines(i).Trim() = "" OrElse lines(i).Trim().Trim("-"c, "|"c, " "c) <> "" Then Continue For
            recordLine += 1
            Dim position = 0
            For Each dashes In lines(i).Split("|"c)
                If Not (recordLine = 1 AndAlso position = 0) AndAlso dashes.Length > 0 Then
                    Dim columnName = lines(i - 1).PadRight(position + dashes.Length).Substring(position, dashes.Length).Trim()
                    If SpalteLaenge.ContainsKey(columnName) Then columnName &= "_" & (SpalteLaenge.Count + 1)
                    SpalteLaenge.Add(columnName, dashes.Length)
                End If
                position += dashes.Length + 1
            Next
            If recordLine = 1 Then AnzahlDerSpaltenErsteZeile = SpalteLaenge.Count
            If recordLine = 2 Then AnzahlDerSpaltenZweiteZeile = SpalteLaenge.Count
        Next
        DoppelteUeberschriften = recordLine >= 2
        DreifacheUeberschriften = recordLine >= 3

        Dim known = ds.RunQuery("select Columnname from DI_GEMDAT.TableColNames where Tablename='" & Tabellenname.Replace("'", "''") & "'").
            Rows.Cast(Of DataRow)().Select(Function(r) r("Columnname").ToString().ToUpper()).ToList()
        Dim missing = SpalteLaenge.Keys.Where(Function(c) Not known.Contains(c.ToUpper())).ToList()
        FilePruefungBestanden = SpalteLaenge.Count > 0 AndAlso missing.Count = 0
        Logging = "Datei " & Path.GetFileName(fileName) & ": Tabelle " & Tabellenname & ", " & SpalteLaenge.Count & " Spalten, " &
                  recordLine & " Zeile(n) je Datensatz" & If(LeereZeile, ", keine Daten", "") &
                  If(missing.Count > 0, ", unbekannte Spalten: " & String.Join(", ", missing), "")
    End Sub
End Class
