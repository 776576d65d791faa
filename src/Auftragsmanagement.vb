' Reads claim rows from a fixed Excel workbook through late-bound COM automation and writes them
' into the atv_auftrag table, either as new orders or as updates to existing ones. Each of the
' three import methods opens its workbook, copies the first worksheet's used range into a
' two-dimensional (row, column) array, quits Excel, and then walks the array from row 2 on. The
' insert method converts the category abbreviation in column 7 through GetKategorieID. Progress
' text is gathered in a local log string and handed to a progress form at the end. Only the insert
' method runs inside a database transaction.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib

Public Class Auftragsmanagement

#Region "Schadensmeldung datenimport aus Excel (EVRODEX)"

    ''' <summary>
    ''' Deletes every atv_auftrag row, then inserts one order per sheet row. The deleted rows are
    ''' invisible inside the transaction, so the schadensnummer check at the top of the loop only
    ''' catches numbers repeated within the same sheet; later repeats are logged and skipped.
    ''' </summary>
    Public Shared Function InsertSchadensmeldungenVELDATEC(ds As TORTERIODataSource)
        Dim log As String = ""
        Dim objExcel As Object = Nothing
        Try
            ' The table is emptied and refilled in one transaction, so a failure anywhere in
            ' the import leaves the earlier orders in place.
            ds.BeginTransaction()
            ds.ExcecuteNonQuery("delete from atv_auftrag")
            ' The starting value of 10 is always overwritten by the row count taken from the used
            ' range below.
            Dim intUsedRangeCount As Integer = 10
            Dim path As String = "D:\Firma\SOLBEFEN\Betriebshaftpflicht.xlsx"

            Dim wb, ws As Object
            Dim arrFromRangeValues As Array
            objExcel = CreateObject("Excel.Application")
            objExcel.Visible = True
            objExcel.Workbooks.Open(path)
            wb = objExcel.Workbooks(1)
            ws = objExcel.Worksheets(1)
            ws.Range("A1")
            ' The whole used range is read in one call, so Excel can be closed before the database
            ' work starts; the loop indexes the array directly as (row, column).
            arrFromRangeValues = ws.UsedRange.Value
            ' Example: a used range of A1:R51 gives 51 - 1 + 1 = 51 rows, and the loop then
            ' handles rows 2 through 51.
            intUsedRangeCount = UBound(arrFromRangeValues, 1) - LBound(arrFromRangeValues, 1) + 1
            Dim intSpalte As Integer = UBound(arrFromRangeValues, 2) - LBound(arrFromRangeValues, 2) + 1

            objExcel.Quit()
            log = log & "Beginn Import" & vbNewLine
            log = log & "Importierte Zeilen: " & intUsedRangeCount & vbNewLine

            ' The form is given the range 0 to the row count, and its AusgabeText receives the
            ' finished log once the loop is done.
            Dim frm As New TORTERIO.BLL.FProgressform(0, intUsedRangeCount)
            frm.Show()

            For i = 2 To intUsedRangeCount
                ' Apostrophes are doubled so that a schadensnummer containing one stays inside the
                ' SQL string literal.
                Dim sql = "select * from atv_auftrag where schadensnummer='" & Replace(CStr(arrFromRangeValues(i, 2)), "'", "''") & "'"
                Dim dt As DataTable = ds.RunQuery(sql)
                If dt.Rows.Count = 0 Then
                    Dim im As New TORTERIO.BLL.InsertUpateManager(ds, "ATV_Auftrag")
                    ' A cell in column 1 that cannot convert to DateTime throws here. The outer
                    ' Catch then stops the whole loop and rolls the import back.
                    Dim astrBeginndatum As DateTime = arrFromRangeValues(i, 1)
                    im.AddDataParameter("Beginndatum", arrFromRangeValues(i, 1))
                    ' The number comes from the Beginndatum year and the sheet row index, not from
                    ' the cell contents. For row 7, "00000000" & 7 trimmed to six characters gives
                    ' the year followed by "-000007".
                    im.AddDataParameter("auftragsnummer", astrBeginndatum.Year & "-" & Right("00000000" & i, 6))
                    im.AddDataParameter("schadensnummer", arrFromRangeValues(i, 2))
                    im.AddDataParameter("dienststelle", arrFromRangeValues(i, 3))
                    im.AddDataParameter("standort", arrFromRangeValues(i, 4))
                    im.AddDataParameter("geschaedigter", arrFromRangeValues(i, 5))
                    im.AddDataParameter("kurztitel", arrFromRangeValues(i, 6))
                    ' A column-7 abbreviation that GetKategorieID does not know is stored as
                    ' category 100.
                    im.AddDataParameter("kategorie", GetKategorieID(arrFromRangeValues(i, 7)))
                    im.AddDataParameter("nummerintern", arrFromRangeValues(i, 8))
                    im.AddDataParameter("Zahlung", arrFromRangeValues(i, 9))
                    im.AddDataParameter("Reserven", arrFromRangeValues(i, 10))
                    im.AddDataParameter("Aufwand", arrFromRangeValues(i, 11))
                    ' Only the texts "offen" (10) and "erledigt" (50) add a StatusNum parameter;
                    ' any other value adds none.
                    If arrFromRangeValues(i, 12) = "offen" Then
                        im.AddDataParameter("StatusNum", 10)
                    ElseIf arrFromRangeValues(i, 12) = "erledigt" Then
                        im.AddDataParameter("StatusNum", 50)
                    End If
                    im.AddDataParameter("AnwaltGegner", arrFromRangeValues(i, 13))
                    im.AddDataParameter("Erstgericht", arrFromRangeValues(i, 14))
                    im.AddDataParameter("Klagsentscheidung", arrFromRangeValues(i, 15))
                    im.AddDataParameter("Berufungsgericht", arrFromRangeValues(i, 16))
                    im.AddDataParameter("Entscheidungsbegruendung", arrFromRangeValues(i, 17))
                    im.AddDataParameter("Bemerkung", arrFromRangeValues(i, 18))

                    ' Fixed values for every imported order: Bereich 1, the current user as both
                    ' creator and last changer, the same moment for both timestamps, and all three
                    ' flags set to 0.
                    im.AddDataParameter("Bereich", 1)
                    im.AddDataParameter("cruid", PlugInManager.Instance.SecurityProvider.CurrentUser.ID)
                    im.AddDataParameter("chuid", PlugInManager.Instance.SecurityProvider.CurrentUser.ID)
                    im.AddDataParameter("crdat", Now)
                    im.AddDataParameter("chdat", Now)
                    im.AddDataParameter("ispos", 0)
                    im.AddDataParameter("isprinted", 0)
                    im.AddDataParameter("IsSammelAuftrag", 0)
                    im.PerformInsert()
                Else
                    log = log & "die Auftragsnummer (" & arrFromRangeValues(i, 2) & ") ist in der Datenbank bereits vorhanden" & vbNewLine
                End If
            Next
            log = log & "Import durch" & vbNewLine
            frm.AusgabeText = log
            ' The commit comes only after every row has been handled, so the delete and all the
            ' inserts take effect together.
            ds.CommitTransaction()
            MsgBox("import erfolgreich")
            objExcel.Quit()
        Catch ex As Exception
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Allgemein), "Fehler beim Grundstücksimport " & vbNewLine & ex.Message, ex)
            ' objExcel is still Nothing if CreateObject itself failed, which is why it is checked
            ' before Quit.
            If objExcel IsNot Nothing Then objExcel.Quit()
        End Try

    End Function

    ''' <summary>
    ''' Maps a category abbreviation to its id by exact comparison in a fixed chain: ids 29 through
    ''' 50 follow the order of the branches, and any other text falls through to 100. An empty cell
    ''' compares equal only to an empty string, which matches no listed code, so it also yields 100.
    ''' </summary>
    Public Shared Function GetKategorieID(KategorieKurz As String)
        If KategorieKurz = "ah" Then
            Return 29
        ElseIf KategorieKurz = "a" Then
            Return 30
        ElseIf KategorieKurz = "b" Then
            Return 31
        ElseIf KategorieKurz = "bs" Then
            Return 32
        ElseIf KategorieKurz = "div" Then
            Return 33
        ElseIf KategorieKurz = "fb" Then
            Return 34
        ElseIf KategorieKurz = "fas" Then
            Return 35
        ElseIf KategorieKurz = "gl" Then
            Return 36
        ElseIf KategorieKurz = "g" Then
            Return 37
        ElseIf KategorieKurz = "k" Then
            Return 38
        ElseIf KategorieKurz = "m" Then
            Return 39
        ElseIf KategorieKurz = "öl" Then
            Return 40
        ElseIf KategorieKurz = "sw" Then
            Return 41
        ElseIf KategorieKurz = "st" Then
            Return 42
        ElseIf KategorieKurz = "sp" Then
            Return 43
        ElseIf KategorieKurz = "s" Then
            Return 44
        ElseIf KategorieKurz = "t" Then
            Return 45
        ElseIf KategorieKurz = "fbt" Then
            Return 46
        ElseIf KategorieKurz = "üfl" Then
            Return 47
        ElseIf KategorieKurz = "vz" Then
            Return 48
        ElseIf KategorieKurz = "was" Then
            Return 49
        ElseIf KategorieKurz = "wld" Then
            Return 50
        Else
            Return 100
        End If
    End Function

    ''' <summary>
    ''' Builds a lookup from the workbook and then rewrites dienststelle on every atv_auftrag row
    ''' whose current value is a lookup key. Each update runs as soon as it is built and no
    ''' transaction is used, so updates already executed stay in place if a later step throws.
    ''' </summary>
    Public Shared Function UpdateAuftragVELDATECDienststelleWE(ds As TORTERIODataSource)
        Dim log As String = ""
        Try
            Dim intUsedRangeCount As Integer = 10
            Dim path As String = "C:\TEMP\Kennziffern_BA+Strm.xls"

            Dim objExcel As Object
            Dim wb, ws As Object
            Dim arrFromRangeValues As Array
            objExcel = CreateObject("Excel.Application")
            objExcel.Visible = True
            objExcel.Workbooks.Open(path)
            wb = objExcel.Workbooks(1)
            ws = objExcel.Worksheets(1)
            ws.Range("A1")
            arrFromRangeValues = ws.UsedRange.Value
            intUsedRangeCount = UBound(arrFromRangeValues, 1) - LBound(arrFromRangeValues, 1) + 1
            Dim intSpalte As Integer = UBound(arrFromRangeValues, 2) - LBound(arrFromRangeValues, 2) + 1

            objExcel.Quit()
            log = log & "Beginn Import" & vbNewLine

            Dim frm As New TORTERIO.BLL.FProgressform(0, intUsedRangeCount)
            frm.Show()

            ' The key is the text in column 2 and the value is "3" followed by column 1. For
            ' example, column 1 "512" with column 2 "X" maps "X" to "3512". Dictionary.Add throws
            ' on a repeated key, which sends control to the outer Catch before any update runs.
            Dim dicWE As New Dictionary(Of String, String)

            For i = 2 To intUsedRangeCount
                ' Rows whose column 1 is Nothing or empty are left out of the lookup.
                If arrFromRangeValues(i, 1) IsNot Nothing Then
                    If arrFromRangeValues(i, 1).ToString <> String.Empty Then
                        dicWE.Add(arrFromRangeValues(i, 2), "3" & arrFromRangeValues(i, 1))
                    End If
                End If
            Next
            log = log & "Daten wurden eingelesen. Dictionary befüllt" & vbNewLine
            Dim sql = "select * from atv_auftrag"
            Dim dt As DataTable = ds.RunQuery(sql)
            For Each dr As DataRow In dt.Rows
                ' Orders whose dienststelle is not a key are only logged and keep their current
                ' value.
                If Not dicWE.ContainsKey(dr("dienststelle").ToString) Then
                    log = log & "Dienstselle nicht vorhanden " & dr("dienststelle") & vbNewLine
                Else
                    Dim sqlU As String = "update atv_auftrag " & vbNewLine
                    sqlU = sqlU & "set dienststelle ='" & Replace(dicWE(dr("dienststelle")), "'", "''") & "'"
                    sqlU = sqlU & "where id=" & dr("id")
                    ds.ExcecuteNonQuery(sqlU)
                    ' Every executed statement is appended to the log, so the progress form lists
                    ' each change that was made.
                    log = log & sqlU & vbNewLine

                End If

            Next


            log = log & "Import durch" & vbNewLine
            frm.AusgabeText = log
            MsgBox("import erfolgreich")
            objExcel.Quit()
        Catch ex As Exception
            LogHandler.ShowError(GetType(Allgemein), "Fehler beim Grundstücksimport " & vbNewLine & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Sets dienststelle from column 3 on the orders whose schadensnummer matches column 2. Each
    ''' row has its own Try, so a failing row only shows its index and the loop goes on with the
    ''' next row.
    ''' </summary>
    Public Shared Function UpdateAuftragVELDATEC_SKNummer(ds As TORTERIODataSource)
        Dim log As String = ""
        Try
            Dim intUsedRangeCount As Integer = 10
            Dim path As String = "C:\TEMP\Betriebshaftpflicht.xlsx"

            Dim objExcel As Object
            Dim wb, ws As Object
            Dim arrFromRangeValues As Array
            objExcel = CreateObject("Excel.Application")
            objExcel.Visible = True
            objExcel.Workbooks.Open(path)
            wb = objExcel.Workbooks(1)
            ws = objExcel.Worksheets(1)
            ws.Range("A1")
            arrFromRangeValues = ws.UsedRange.Value
            intUsedRangeCount = UBound(arrFromRangeValues, 1) - LBound(arrFromRangeValues, 1) + 1
            Dim intSpalte As Integer = UBound(arrFromRangeValues, 2) - LBound(arrFromRangeValues, 2) + 1

            objExcel.Quit()
            log = log & "Beginn Import" & vbNewLine

            Dim frm As New TORTERIO.BLL.FProgressform(0, intUsedRangeCount)
            frm.Show()

            For i = 2 To intUsedRangeCount
                Try
                    ' Rows with an empty column 1 are skipped entirely, even if columns 2 and 3
                    ' hold values.
                    If arrFromRangeValues(i, 1) IsNot Nothing Then
                        If arrFromRangeValues(i, 1).ToString <> String.Empty Then
                            Dim sql = "select * from atv_auftrag where schadensnummer='" & Replace(CStr(arrFromRangeValues(i, 2)), "'", "''") & "'"
                            Dim dt As DataTable = ds.RunQuery(sql)
                            ' The update is built only when at least one order carries this
                            ' schadensnummer. Because it filters on schadensnummer rather than id,
                            ' every matching order gets the new dienststelle.
                            If dt.Rows.Count > 0 Then
                                If arrFromRangeValues(i, 3) IsNot Nothing Then
                                    Dim im As New TORTERIO.BLL.InsertUpateManager(ds, "ATV_Auftrag")
                                    im.AddDataParameter("dienststelle", arrFromRangeValues(i, 3).ToString)
                                    im.AddWhereParameter("schadensnummer", arrFromRangeValues(i, 2).ToString)
                                    im.PerformUpdate()
                                Else
                                    log = log & "keine Dienstelle im Excel vorhanden(Zeile:" & i & ")"
                                End If
                            Else
                                ' Schadensnummern with no matching order are logged along with
                                ' their sheet row and not inserted.
                                log = log & "die Schadensnummer (" & arrFromRangeValues(i, 2) & ") ist in der Datenbank NICHT vorhanden (Zeile:" & i & ")" & vbNewLine
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MsgBox("Fehler" & i)
                End Try
            Next
            log = log & "Daten wurden eingelesen." & vbNewLine
            log = log & "Import durch" & vbNewLine
            frm.AusgabeText = log
            MsgBox("import erfolgreich")
        Catch ex As Exception
            ' This outer handler only catches failures outside the row loop, such as opening the
            ' workbook, because row errors are handled by the inner Catch.
            LogHandler.ShowError(GetType(Allgemein), "Fehler beim Grundstücksimport " & vbNewLine & ex.Message, ex)
        End Try
    End Function
#End Region

End Class
