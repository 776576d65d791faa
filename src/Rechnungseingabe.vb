' Loads invoice rows from Excel workbooks into T_RV_RECHNUNGEN, with one shared Sub per import
' variant. Each Sub starts Excel through late-bound COM and copies the used ranges of its
' worksheets into in-memory arrays. It then quits Excel, walks the rows and issues one
' InsertUpateManager insert per row. The 2016 and 2017 variants first build two lookups: account
' numbers to konto_uid from t_fm_konten, and cost-centre keys to property ids from the second
' worksheet. Row problems are collected in texterr and shown in an FInfoLog window, while
' exceptions go to LogHandler.ShowError and quit Excel if it was started.
Imports TORTERIO
Imports TORTERIO.XMLStructure

Public Class Rechnungseingabe

    ''' <summary>
    ''' Imports two sheets selected by the names "2013" and "2014". Every row gets 31 December of
    ''' its sheet's year as both dates and that year as vorbuchnrjahr, and the caller's ds is handed
    ''' to every InsertUpateManager.
    ''' </summary>
    Public Shared Sub InsertRechnungSparkasse(ByVal ds As TORTERIODataSource)
        Dim xlApp As Object = Nothing
        Try
            Dim texterr As String = ""

            Dim filepath = "D:\Firma\RenreDex\SparkasseRechnungen.xlsx"


            ' CreateObject binds late, so no interop reference is needed, but Excel must be
            ' installed or the call throws into the Catch; Visible shows the Excel window while
            ' the workbook is read.
            xlApp = CreateObject("Excel.Application")
            xlApp.Visible = True
            Dim xlWorkBook
            xlWorkBook = xlApp.Workbooks.Open(filepath)


            Dim xlWorkSheet2013
            xlWorkSheet2013 = xlWorkBook.Worksheets("2013")


            Dim xlWorkSheet2014 = xlWorkBook.Worksheets("2014")


            Dim RowCount As Integer

            Dim dataarr2013 As Array
            ' UsedRange.Value yields a 1-based two-dimensional object array indexed (row, column),
            ' so column indexes below start at 1 and GetLength(0) is the number of rows.
            dataarr2013 = xlWorkSheet2013.UsedRange.Value

            Dim dataarr2014 As Array
            dataarr2014 = xlWorkSheet2014.UsedRange.Value

            ' Excel is quit as soon as both arrays are filled; everything after this works only on
            ' the arrays.
            xlApp.Quit()


            RowCount = dataarr2013.GetLength(0)

            Dim i As Integer

            ' Starts at 2 to skip the header row of the sheet.
            For i = 2 To RowCount Step 1

                Dim Rechnungsnr As String = dataarr2013(i, 1)

                Dim betreff As String

                betreff = dataarr2013(i, 2)

                Dim Kstnr As String

                ' A cost-centre cell equal to -2146826246, compared as a string, is stored as -1.
                ' Otherwise the value gets three leading zeros and is cut to its last 8
                ' characters, so 12345 becomes "00012345" and 1234567 becomes "01234567".
                If dataarr2013(i, 8) = "-2146826246" Then
                    Kstnr = "-1"
                Else
                    Kstnr = Right("000" & dataarr2013(i, 8), 8)
                End If

                Dim nettobetrag As Double
                nettobetrag = dataarr2013(i, 9)

                Dim liegid As String
                ' Pads column 7 to six characters, so 42 becomes "000042"; longer values lose
                ' leading characters, so 1234567 becomes "234567". The insert then appends "-001".
                liegid = Right("0000000" & dataarr2013(i, 7), 6)


                Dim datum As DateTime
                datum = New DateTime(2013, 12, 31)
                ' A new manager is built for each row. If one PerformInsert throws, control jumps
                ' to the Catch, and rows inserted in earlier iterations stay as PerformInsert left
                ' them.
                Dim iau3 As New TORTERIO.BLL.InsertUpateManager(ds, "T_RV_RECHNUNGEN")
                iau3.AddDataParameter("Rechnungstyp", 2)
                iau3.AddDataParameter("LiegID", liegid & "-001")
                iau3.AddDataParameter("kostenstellenid", Kstnr)
                iau3.AddDataParameter("rechnungsnr", Rechnungsnr)
                ' kostenart receives the same value as rechnungsnr.
                iau3.AddDataParameter("kostenart", Rechnungsnr)
                iau3.AddDataParameter("rechnungsdatum", datum)
                iau3.AddDataParameter("satzartid", 10)
                iau3.AddDataParameter("vorbuchnr", 0)
                iau3.AddDataParameter("rechnungstext", betreff)
                iau3.AddDataParameter("valutadatum", datum)
                iau3.AddDataParameter("nettobetrag", nettobetrag)
                ' mwst is 0 and bruttobetrag equals nettobetrag, so no tax is added to the net
                ' amount.
                iau3.AddDataParameter("mwst", 0)
                iau3.AddDataParameter("bruttobetrag", nettobetrag)
                iau3.AddDataParameter("vorbuchnrjahr", 2013)
                iau3.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                iau3.AddDataParameter("crdat", Now())

                iau3.PerformInsert()

            Next

            ' The 2014 sheet goes through the same per-row mapping, with 2014 as the date year and
            ' vorbuchnrjahr.
            RowCount = dataarr2014.GetLength(0)
            Dim Rechnungsnr2 As String
            For i = 2 To RowCount Step 1

                Rechnungsnr2 = dataarr2014(i, 1)

                Dim betreff3 As String

                betreff3 = dataarr2014(i, 2)

                Dim Kstnr2 As String

                If dataarr2014(i, 8) = "-2146826246" Then
                    Kstnr2 = "-1"
                Else
                    Kstnr2 = Right("000" & dataarr2014(i, 8), 8)

                End If

                Dim nettobetrag2 As Double
                nettobetrag2 = dataarr2014(i, 9)
                Dim liegid As String
                liegid = Right("0000000" & dataarr2014(i, 7), 6)


                Dim datum2 As DateTime
                datum2 = New DateTime(2014, 12, 31)
                Dim iau4 As New TORTERIO.BLL.InsertUpateManager(ds, "T_RV_RECHNUNGEN")
                iau4.AddDataParameter("Rechnungstyp", 2)
                iau4.AddDataParameter("LiegID", liegid & "-001")
                iau4.AddDataParameter("kostenstellenid", Kstnr2)
                iau4.AddDataParameter("rechnungsnr", Rechnungsnr2)
                iau4.AddDataParameter("kostenart", Rechnungsnr2)
                iau4.AddDataParameter("rechnungsdatum", datum2)
                iau4.AddDataParameter("satzartid", 10)
                iau4.AddDataParameter("vorbuchnr", 0)
                iau4.AddDataParameter("rechnungstext", betreff3)
                iau4.AddDataParameter("valutadatum", datum2)
                iau4.AddDataParameter("nettobetrag", nettobetrag2)
                iau4.AddDataParameter("mwst", 0)
                iau4.AddDataParameter("bruttobetrag", nettobetrag2)
                iau4.AddDataParameter("vorbuchnrjahr", 2014)
                iau4.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                iau4.AddDataParameter("crdat", Now())

                iau4.PerformInsert()

            Next

            ' The log window and the success message are reached only if both loops finished
            ' without an exception.
            Dim InfoLog As New FInfoLog
            InfoLog.TextBox1.Text = texterr
            InfoLog.Show()
            MsgBox("Insert erfolgreich")
        Catch ex As Exception
            ' Reports the exception message together with the exception object, then quits Excel
            ' if CreateObject had succeeded, whether or not the earlier Quit already ran.
            LogHandler.ShowError(GetType(Rechnungseingabe), " " & vbNewLine & ex.Message, ex)
            If xlApp IsNot Nothing Then xlApp.Quit()

        End Try

    End Sub
    ''' <summary>
    ''' Reads invoices from the first worksheet and a cost-centre mapping from the second, chosen by
    ''' position rather than name. Date, satzartid and account come from each row instead of being
    ''' fixed.
    ''' </summary>
    Public Shared Sub InsertRechnungSparkasse2016(ByVal ds As TORTERIODataSource)
        Dim xlApp As Object = Nothing
        Try
            Dim texterr As String = ""

            Dim filepath = "M:\CAFM\Downloads\Mustermann\01_Subkontierung_2016_aus_Benchmarking.xlsx"


            xlApp = CreateObject("Excel.Application")
            xlApp.Visible = True
            Dim xlWorkBook
            xlWorkBook = xlApp.Workbooks.Open(filepath)


            Dim xlWorkSheetRechnungen
            xlWorkSheetRechnungen = xlWorkBook.Worksheets(1)


            Dim xlWorkSheetZuordnung = xlWorkBook.Worksheets(2)
            Dim dataarrRechnungen As Array = xlWorkSheetRechnungen.UsedRange.Value

            Dim dataarrZuordnung As Array = xlWorkSheetZuordnung.UsedRange.Value

            xlApp.Quit()

            ' Loads every account once, keyed by konto_nr as a string. A duplicate konto_nr makes
            ' Add throw, which aborts the import before any invoice is inserted.
            Dim sql = "select * from t_fm_konten"
            Dim dtTable = ds.RunQuery(sql)
            Dim kontosDict As New Dictionary(Of String, System.Guid)
            For Each row As DataRow In dtTable.Rows
                kontosDict.Add(CStr(row("konto_nr")), row("konto_uid"))
            Next

            Dim kst_liegid_mapper As New Dictionary(Of String, String)

            Dim RowCount As Integer = dataarrZuordnung.GetLength(0)
            ' From row 2 of the mapping sheet, column 1 is the key and column 3 is a property id,
            ' padded to six characters like liegid. Rows whose column 3 is 0 are skipped, and a
            ' repeated key makes Add throw before any insert.
            For i = 2 To RowCount Step 1


                If dataarrZuordnung(i, 3) <> 0 Then
                    kst_liegid_mapper.Add(dataarrZuordnung(i, 1), Right("0000000" & dataarrZuordnung(i, 3), 6))
                End If
            Next


            RowCount = dataarrRechnungen.GetLength(0)

            ' Invoice rows start at 4, skipping the first three sheet rows. Columns used: 1
            ' number, 4 date, 6 satzartid, 7 net amount, 8 text, 9 cost centre, 10 account number.
            For i = 4 To RowCount Step 1
                Dim Rechnungsnr As String = dataarrRechnungen(i, 1)
                Dim betreff As String = dataarrRechnungen(i, 8)

                Dim Kstnr As String

                If dataarrRechnungen(i, 9) = "-2146826246" Then
                    Kstnr = "-1"
                Else
                    Kstnr = Right("000" & dataarrRechnungen(i, 9), 8)
                End If

                Dim nettobetrag As Double = dataarrRechnungen(i, 7)

                ' Derives the property id from the last three characters of the cost centre, so
                ' "12345678" gives "678", which becomes "000678".
                Dim liegid As String = Right("0000000" & Right(dataarrRechnungen(i, 9), 3), 6)
                Dim sql2 = "select * from t_liegenschaft where liegid='" & liegid.Replace("'", "''") & "'"
                Dim lird = ds.RunQuery(sql2)
                ' If t_liegenschaft has no row with that id, the last four cost-centre characters
                ' ("5678" in the example) are looked up in the mapping. If that also fails, the
                ' row is noted in texterr but still inserted with the derived id.
                If lird.Rows.Count = 0 Then

                    If kst_liegid_mapper.ContainsKey(Right(dataarrRechnungen(i, 9), 4)) Then
                        liegid = kst_liegid_mapper(Right(dataarrRechnungen(i, 9), 4))
                    Else
                        texterr = texterr & "keine Liegid zu Zeile: " & i & "  Kostenstelle:" & dataarrRechnungen(i, 9) & "  LIEGID:" & liegid & vbNewLine
                    End If
                End If

                ' CDate throws on a cell it cannot convert, which ends the loop and skips all
                ' remaining rows.
                Dim datum As DateTime = CDate(dataarrRechnungen(i, 4))

                Dim iau3 As New TORTERIO.BLL.InsertUpateManager(ds, "T_RV_RECHNUNGEN")
                iau3.AddDataParameter("Rechnungstyp", 2)
                iau3.AddDataParameter("LiegID", liegid & "-001")
                iau3.AddDataParameter("kostenstellenid", Kstnr)
                iau3.AddDataParameter("rechnungsnr", Rechnungsnr)
                iau3.AddDataParameter("kostenart", Rechnungsnr)
                iau3.AddDataParameter("rechnungsdatum", datum)
                iau3.AddDataParameter("satzartid", dataarrRechnungen(i, 6))
                iau3.AddDataParameter("vorbuchnr", 0)
                iau3.AddDataParameter("rechnungstext", betreff)
                iau3.AddDataParameter("valutadatum", datum)
                iau3.AddDataParameter("nettobetrag", nettobetrag)
                iau3.AddDataParameter("mwst", 0)
                iau3.AddDataParameter("bruttobetrag", nettobetrag)
                iau3.AddDataParameter("vorbuchnrjahr", 2016)
                ' konto_uid is added only when column 10 is filled and its number exists in the
                ' account lookup. An unknown number is logged, and the row is inserted without
                ' konto_uid.
                If dataarrRechnungen(i, 10) IsNot Nothing AndAlso dataarrRechnungen(i, 10).ToString() <> String.Empty Then
                    If kontosDict.ContainsKey(dataarrRechnungen(i, 10)) Then
                        iau3.AddDataParameter("konto_uid", kontosDict(dataarrRechnungen(i, 10)))
                    Else
                        texterr = texterr & "Kontonr. nicht vorhanden " & dataarrRechnungen(i, 10) & vbNewLine
                    End If
                End If
                iau3.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                iau3.AddDataParameter("crdat", Now())

                iau3.PerformInsert()

            Next

            Dim InfoLog As New FInfoLog
            InfoLog.TextBox1.Text = texterr
            InfoLog.Show()
            ' Shown only after every row was processed; texterr may still list rows that were
            ' inserted with an unverified property id or without an account.
            MsgBox("Insert erfolgreich")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Rechnungseingabe), " " & vbNewLine & ex.Message, ex)
            If xlApp IsNot Nothing Then xlApp.Quit()

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the 2016 import on another workbook, with 2017 as vorbuchnrjahr. The one
    ''' difference is that the date cell is converted implicitly rather than through CDate.
    ''' </summary>
    Public Shared Sub InsertRechnungSparkasse2017(ByVal ds As TORTERIODataSource)
        Dim xlApp As Object = Nothing
        Try
            Dim texterr As String = ""

            Dim filepath = "D:\Firma\RenreDex\Mappe3.xlsx"

            xlApp = CreateObject("Excel.Application")
            xlApp.Visible = True
            Dim xlWorkBook
            xlWorkBook = xlApp.Workbooks.Open(filepath)


            Dim xlWorkSheetRechnungen
            xlWorkSheetRechnungen = xlWorkBook.Worksheets(1)


            Dim xlWorkSheetZuordnung = xlWorkBook.Worksheets(2)

            Dim dataarrRechnungen As Array
            dataarrRechnungen = xlWorkSheetRechnungen.UsedRange.Value

            Dim dataarrZuordnung As Array
            dataarrZuordnung = xlWorkSheetZuordnung.UsedRange.Value

            xlApp.Quit()

            Dim sql = "select * from t_fm_konten"
            Dim dtTable = ds.RunQuery(sql)
            Dim kontosDict As New Dictionary(Of String, System.Guid)
            For Each row As DataRow In dtTable.Rows
                kontosDict.Add(CStr(row("konto_nr")), row("konto_uid"))
            Next

            '' Liegid- Kst Mapper
            Dim kst_liegid_mapper As New Dictionary(Of String, String)

            Dim RowCount As Integer = dataarrZuordnung.GetLength(0)
            ' Builds the cost-centre mapping as in the 2016 import: zero ids are skipped, and
            ' duplicate keys throw before any insert.
            For i = 2 To RowCount Step 1

                If dataarrZuordnung(i, 3) <> 0 Then
                    kst_liegid_mapper.Add(dataarrZuordnung(i, 1), Right("0000000" & dataarrZuordnung(i, 3), 6))
                End If
            Next


            RowCount = dataarrRechnungen.GetLength(0)

            For i = 4 To RowCount Step 1
                Dim Rechnungsnr As String = dataarrRechnungen(i, 1)
                Dim betreff As String = dataarrRechnungen(i, 8)

                Dim Kstnr As String

                If dataarrRechnungen(i, 9) = "-2146826246" Then
                    Kstnr = "-1"
                Else
                    Kstnr = Right("000" & dataarrRechnungen(i, 9), 8)


                End If

                Dim nettobetrag As Double = dataarrRechnungen(i, 7)
                ' The last three cost-centre characters padded to six form the first guess,
                ' checked against t_liegenschaft before falling back to the mapping sheet.
                Dim liegid As String = Right("0000000" & Right(dataarrRechnungen(i, 9), 3), 6)
                Dim sql2 = "select * from t_liegenschaft where liegid='" & liegid.Replace("'", "''") & "'"
                Dim lird = ds.RunQuery(sql2)
                If lird.Rows.Count = 0 Then

                    If kst_liegid_mapper.ContainsKey(Right(dataarrRechnungen(i, 9), 4)) Then
                        liegid = kst_liegid_mapper(Right(dataarrRechnungen(i, 9), 4))
                    Else
                        texterr = texterr & "keine Liegid zu Zeile: " & i & "  Kostenstelle:" & dataarrRechnungen(i, 9) & "  LIEGID:" & liegid & vbNewLine
                    End If
                End If


                ' The date cell is assigned to a DateTime by implicit conversion; a value that
                ' cannot convert throws and ends the import at this row.
                Dim datum As DateTime = dataarrRechnungen(i, 4)
                Dim iau3 As New TORTERIO.BLL.InsertUpateManager(ds, "T_RV_RECHNUNGEN")
                iau3.AddDataParameter("Rechnungstyp", 2)
                iau3.AddDataParameter("LiegID", liegid & "-001")
                iau3.AddDataParameter("kostenstellenid", Kstnr)
                iau3.AddDataParameter("rechnungsnr", Rechnungsnr)
                iau3.AddDataParameter("kostenart", Rechnungsnr)
                iau3.AddDataParameter("rechnungsdatum", datum)
                iau3.AddDataParameter("satzartid", dataarrRechnungen(i, 6))
                iau3.AddDataParameter("vorbuchnr", 0)
                iau3.AddDataParameter("rechnungstext", betreff)
                iau3.AddDataParameter("valutadatum", datum)
                iau3.AddDataParameter("nettobetrag", nettobetrag)
                iau3.AddDataParameter("mwst", 0)
                iau3.AddDataParameter("bruttobetrag", nettobetrag)
                iau3.AddDataParameter("vorbuchnrjahr", 2017)
                ' An empty account cell leaves konto_uid unset without a log entry; only a filled
                ' but unknown number is reported.
                If dataarrRechnungen(i, 10) IsNot Nothing AndAlso dataarrRechnungen(i, 10).ToString() <> String.Empty Then
                    If kontosDict.ContainsKey(dataarrRechnungen(i, 10)) Then
                        iau3.AddDataParameter("konto_uid", kontosDict(dataarrRechnungen(i, 10)))
                    Else
                        texterr = texterr & "Kontonr. nicht vorhanden " & dataarrRechnungen(i, 10) & vbNewLine
                    End If
                End If
                iau3.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                iau3.AddDataParameter("crdat", Now())

                iau3.PerformInsert()



            Next


            Dim InfoLog As New FInfoLog
            InfoLog.TextBox1.Text = texterr
            InfoLog.Show()
            MsgBox("Insert erfolgreich")
        Catch ex As Exception
            ' Error path as in the other imports: report the exception, then quit Excel if it was
            ' started.
            LogHandler.ShowError(GetType(Rechnungseingabe), " " & vbNewLine & ex.Message, ex)
            If xlApp IsNot Nothing Then xlApp.Quit()

        End Try
    End Sub

End Class
