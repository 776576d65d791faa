' Imports property data from an Access database and several Excel workbooks into the property
' tables (t_liegenschaft, t_objekt and their child tables), and provides helpers to insert or
' update plots, land-register entries and responsible persons. Each import reads its whole source
' first, either through an OleDb reader or by copying an Excel UsedRange into a 1-based array, and
' then walks the rows from the second row on. For every row it checks for an existing record with
' SqlText-escaped queries and then inserts or updates through an InsertUpateManager. Some imports
' empty their target tables before writing, so running them again replaces the data instead of
' adding to it. Results are collected in a text that is shown in a progress form or a message box,
' and errors are passed to LogHandler.ShowError.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.OleDb

''' <summary>
''' All members are Shared and take the data source as their first argument, so the class holds no
''' state between calls.
''' </summary>
Public Class Liegenschaftsmanagement

#Region "Importfunktionen"

    ''' <summary>
    ''' Rebuilds the property, object and reference-value tables from the Access table Liegenschaft,
    ''' one property and one object per source row, plus up to four reference values per object. The
    ''' three target tables are emptied first, so earlier data, including manual changes, is lost on
    ''' every run.
    ''' </summary>
    Public Shared Sub ImportLiegenschaftenTelrelor(ByVal ds As TORTERIODataSource)
        Dim NewConnection As OleDb.OleDbConnection = Nothing
        Try
            ' The deletes run before the source is opened, so if the connection or the query fails
            ' afterwards, the tables stay empty.
            Dim sql = "delete from t_liegenschaft "
            ds.ExcecuteNonQuery(sql)
            sql = "delete from t_objekt"
            ds.ExcecuteNonQuery(sql)
            sql = "delete from t_liegenschaft_bezugsgroessen_eingabe"
            ds.ExcecuteNonQuery(sql)

            ' Opens the Access file through the Jet 4.0 OLE DB provider. That provider only loads
            ' in a 32-bit process.
            NewConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\Users\user\Desktop\Firma\Mag Telrelor\LiegdatenTelrelor.mdb;")
            NewConnection.Open()
            ' Rows whose liegenschafts-id is in the fixed list are not imported at all.
            Dim NewCommand As New OleDb.OleDbCommand("select * from Liegenschaft where [liegenschafts-id] not in ('000001','000002','000003','000004','000005','000006','000007','000008','000009')", NewConnection)
            Dim Reader As OleDbDataReader = NewCommand.ExecuteReader
            While (Reader.Read())
                'Objekt einfügen
                Dim liegid$ = Reader("liegenschafts-id")
                ' The tables were emptied above, so this lookup can only find a property that an
                ' earlier row of this same reader inserted. A repeated id therefore leads to the
                ' object branch further down.
                Dim sqllieg = "select * from t_liegenschaft where liegid='" & SqlText(liegid) & "'"
                If ds.RunQuery(sqllieg).Rows.Count = 0 Then
                    'Lieg exitert noch nicht
                    Dim uey = New TORTERIO.BLL.InsertUpateManager(ds, "T_liegenschaft")
                    uey.AddDataParameter("liegid", liegid)
                    uey.AddDataParameter("Ort", "Telrelor")
                    uey.AddDataParameter("PLZ", "4400")
                    uey.AddDataParameter("mappen_nr", Reader("objGrp"))
                    Dim lfnr$ = Reader("objektnr")
                    ' Puts a dash after the third character of objektnr, so "123456" becomes
                    ' "123-456". A value shorter than three characters makes Insert throw, and the
                    ' catch then ends the whole import.
                    lfnr = lfnr.Insert(3, "-")
                    uey.AddDataParameter("lfnr", lfnr)
                    uey.AddDataParameter("objekttyp", Reader("objekt"))
                    uey.AddDataParameter("wirtschaftskoerper", Reader("nutzung"))
                    uey.AddDataParameter("strasse", Reader("strasse"))
                    uey.AddDataParameter("Hausnr", Reader("hnr"))
                    uey.AddDataParameter("eigentuemer", Reader("GrundEigentum"))
                    uey.AddDataParameter("nummer_kg", Reader("kgnr"))
                    uey.AddDataParameter("name_kg", Reader("kgname"))
                    uey.AddDataParameter("eznr", Reader("eznr"))
                    uey.AddDataParameter("gstnr", Reader("gstnr"))

                    uey.PerformInsert()
                    ' The object number comes from the source column feld3. The same value is
                    ' passed as objid to InsertBezugsgroessen, which links the reference values to
                    ' this object.
                    Dim yue = New TORTERIO.BLL.InsertUpateManager(ds, "T_OBJEKT")
                    yue.AddDataParameter("liegid", liegid)
                    yue.AddDataParameter("objid", Reader("feld3"))
                    yue.AddDataParameter("bez", Reader("Nutzung"))
                    yue.AddDataParameter("nutz", Reader("objektart"))
                    yue.AddDataParameter("strasse", Reader("strasse"))
                    yue.AddDataParameter("hausnr", Reader("hnr"))
                    yue.AddDataParameter("errichtungsjahr", Reader("jahr"))
                    yue.PerformInsert()
                    'Bezugsgroessen einfügen
                    InsertBezugsgroessen(ds, 1, liegid, Reader("nutzflaeche").ToString, Reader("feld3"))
                    ' Together with the call above, the ids 1 to 4 record which source column a
                    ' value came from: 1 nutzflaeche, 2 kubatur, 3 reinigungsflaeche, 4
                    ' gebaeudeflaeche. A database null turns into an empty string through
                    ' ToString, and InsertBezugsgroessen skips empty strings.
                    InsertBezugsgroessen(ds, 2, liegid, Reader("kubatur").ToString, Reader("feld3"))
                    InsertBezugsgroessen(ds, 3, liegid, Reader("reinigungsflaeche").ToString, Reader("feld3"))
                    InsertBezugsgroessen(ds, 4, liegid, Reader("gebaeudeflaeche").ToString, Reader("feld3"))

                Else
                    'Liegenschaft existiert schon
                    Dim sqlobj As String = "select * from t_objekt where liegid='" & SqlText(liegid) & "' and objid='" & SqlText(Reader("feld3")) & "'"
                    ' Adds a second object to a property that already exists, but only if no
                    ' object with the same liegid and feld3 is stored yet. A fully repeated row
                    ' adds nothing.
                    If ds.RunQuery(sqlobj).Rows.Count = 0 Then
                        'objekt existiert noch nicht
                        Dim uey1 = New TORTERIO.BLL.InsertUpateManager(ds, "T_objekt")
                        uey1.AddDataParameter("liegid", liegid)
                        uey1.AddDataParameter("objid", Reader("feld3"))
                        uey1.AddDataParameter("bez", Reader("Nutzung"))
                        uey1.AddDataParameter("nutz", Reader("objektart"))
                        uey1.AddDataParameter("strasse", Reader("strasse"))
                        uey1.AddDataParameter("hausnr", Reader("hnr"))
                        uey1.AddDataParameter("errichtungsjahr", Reader("jahr"))
                        uey1.PerformInsert()
                        'Bezugsgroessen einfügen
                        InsertBezugsgroessen(ds, 1, liegid, Reader("nutzflaeche").ToString, Reader("feld3"))
                        InsertBezugsgroessen(ds, 2, liegid, Reader("kubatur").ToString, Reader("feld3"))
                        InsertBezugsgroessen(ds, 3, liegid, Reader("reinigungsflaeche").ToString, Reader("feld3"))
                        InsertBezugsgroessen(ds, 4, liegid, Reader("gebaeudeflaeche").ToString, Reader("feld3"))
                    Else
                        'objekt existiert schon
                        Dim wtf As String = Reader("liegenschafts-id")
                        wtf = "9" & wtf.Substring(1, 5)
                    End If
                End If
            End While

            ' Closing the connection also closes the reader, which is still open at this point.
            NewConnection.Close()

            ' Runs only when every row was processed without an exception.
            MsgBox("durch")
        Catch ex As Exception
            ' The first error ends the loop. Rows inserted before it stay in the tables. Closing
            ' the connection also closes its reader.
            LogHandler.ShowError(GetType(Liegenschaftsmanagement), " " & vbNewLine & ex.Message, ex)
            If NewConnection IsNot Nothing Then NewConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one reference value, tagged with the current user and the current time. Any error is
    ''' logged and swallowed here, so the caller goes on with its next value and its next row.
    ''' </summary>
    Public Shared Sub InsertBezugsgroessen(ByVal ds As TORTERIODataSource, ByVal Bezugsrefid%, ByVal liegid$, ByVal Eingabewert$, ByVal objid$)
        Try
            ' An empty value writes no row, so a property without, say, a kubatur gets no entry
            ' for that id.
            If Eingabewert <> String.Empty Then
                Dim uey = New TORTERIO.BLL.InsertUpateManager(ds, "T_LIEGENSCHAFT_BEZUGSGROESSEN_eingabe")
                uey.AddDataParameter("bezugsrefid", Bezugsrefid)
                uey.AddDataParameter("liegid", liegid)
                uey.AddDataParameter("objid", objid)
                uey.AddDataParameter("Eingabewert", Eingabewert)
                uey.AddDataParameter("Anmerkung", "autom. Übernahme")
                uey.AddDataParameter("datefrom", Now)
                ' Needs a logged-in user, because CurrentUser.ID is read for the creation field.
                uey.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                uey.AddDataParameter("crdat", Now)

                uey.PerformInsert()
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(Liegenschaftsmanagement), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the table ImportSOLVALIX from the first worksheet. Row 1 holds the headers and is
    ''' mapped through colDic to column names, and every column is nvarchar(max).
    ''' </summary>
    Public Shared Sub ImportLiegenschaftenSolvalix(ByVal ds As TORTERIODataSource)
        ' Declared outside the Try so that the catch block can quit the Excel process.
        Dim ExcelAppObj As Object = Nothing
        Try


            ' This table is dropped and created again on every run, so it only ever holds the rows
            ' of the latest import.
            Dim tablename = "ImportSOLVALIX"
            Dim rl = 10
            Dim sp = 10
            Dim counter = 0
            ' Keys are the header texts exactly as they appear in the sheet. Values are the SQL
            ' column names, without spaces, umlauts or special characters. A header that is not a
            ' key is ignored, and a key with no matching header leaves its column empty.
            Dim colDic = New Dictionary(Of String, String)
            colDic.Add("OE", "OE")
            colDic.Add("OrgID", "OrgID")
            colDic.Add("OrgText", "OrgText")
            colDic.Add("Gesteinh", "Gesteinh")
            colDic.Add("Text Gesteinhxxx", "TextGesteinh")
            colDic.Add("OrgKost", "OrgKost")
            colDic.Add("Gebäude", "Gebaeude")
            colDic.Add("PLZ", "PLZ")
            colDic.Add("Ort", "Ort")
            colDic.Add("Strasse", "Strasse")
            colDic.Add("Adresszusatz", "Adresszusatz")
            colDic.Add("M<18", "Mkl18")
            colDic.Add("M>18", "Mgr18")
            colDic.Add("W<18", "Wkl18")
            colDic.Add("W>18", "Wgr18")
            colDic.Add("AP gesamt", "APges")
            colDic.Add("AP Büro", "APBuero")
            colDic.Add("AP BüroN", "APBueroN")
            colDic.Add("AP sonst", "APSonst")
            colDic.Add("AP sonstN", "APSonstN")
            colDic.Add("Präv. GS", "PraevGS")
            colDic.Add("Präv. SFK", "PraevSFK")
            colDic.Add("Präv. AM", "PraevAM")
            colDic.Add("SFK %", "SFKPro")
            colDic.Add("AM %", "AMPro")
            colDic.Add("APSY %", "APSYPro")
            colDic.Add("§3(6) Person", "ParagraphPerson")
            colDic.Add("SVP", "SVP")
            colDic.Add("Bemerkungen", "Bemerkungen")

            Dim strFilename = "D:\Firma\JALTAZA\LiegListe\ListeSolvalix.xlsx"
            Dim strResult = ""
            ' Starts Excel through late-bound COM, so Excel must be installed. Every member call
            ' on this object is resolved at run time.
            ExcelAppObj = CreateObject("Excel.Application")
            ExcelAppObj.Visible = True
            ExcelAppObj.Workbooks.Open(strFilename)
            ExcelAppObj.Workbooks(1)
            Dim wsh = ExcelAppObj.Worksheets(1)
            wsh.Range("A1")
            ' UsedRange.Value returns a 1-based two-dimensional array. Row 1 of the array is the
            ' first row of the used range. From here on all work is done on this copy.
            Dim arr As Array = wsh.UsedRange.Value
            ' Counts rows and columns of the array. For example, bounds 1..250 give rl = 250.
            rl = UBound(arr, 1) - LBound(arr, 1) + 1
            sp = UBound(arr, 2) - LBound(arr, 2) + 1

            'Tabelle anlegen oder löschen
            Dim querySql = "SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '" & tablename & "'"
            'check if table exists
            If ds.RunQuery(querySql).Rows.Count > 0 Then
                ' The existing table is dropped instead of emptied, so changes in colDic always
                ' reach its structure.
                ds.ExcecuteNonQuery("drop table " & tablename)
                strResult &= "Tabelle wurde gelöscht" & vbNewLine
            End If
            ' Builds one nvarchar(max) column per colDic value in insertion order, for example
            ' "CREATE TABLE ImportSOLVALIX (OE nvarchar(max),…,Bemerkungen nvarchar(max))". The
            ' trailing comma is removed by the TrimEnd before the closing bracket is added.
            Dim createSql = "CREATE TABLE " & tablename & vbNewLine
            createSql &= "("
            For Each itm In colDic
                createSql &= itm.Value & " nvarchar(max),"
            Next
            createSql = createSql.TrimEnd(",")
            createSql &= ")"
            ds.ExcecuteNonQuery(createSql)
            strResult &= "Tabelle " & tablename & " wurde erstellt" & vbNewLine
            Dim Progress = New BLL.FProgressform(0, rl)
            Progress.Show()
            ' Starts at 2 because array row 1 holds the headers. Each data row gets its own
            ' InsertUpateManager.
            For r = 2 To rl
                Dim hasvalue As Boolean = False
                Dim iu = New TORTERIO.BLL.InsertUpateManager(ds, tablename)
                For s = 1 To sp
                    ' Matches the column by its header text, so the order of the columns in the
                    ' sheet does not matter.
                    If colDic.ContainsKey(arr(1, s)) Then
                        ' Empty cells come back as Nothing. They add no parameter, so that column
                        ' stays NULL in the row.
                        If arr(r, s) IsNot Nothing Then
                            iu.AddDataParameter(colDic(arr(1, s)), arr(r, s).ToString)
                            hasvalue = True
                        End If
                    End If
                Next
                ' A row in which every mapped cell is empty is not inserted and not counted.
                If hasvalue = True Then
                    iu.PerformInsert()
                    counter += 1
                End If
            Next
            strResult &= counter & " Zeilen hinzugefügt" & vbNewLine

            ' Excel is quit only after the loop, so the sheet stays open while the rows are
            ' written.
            ExcelAppObj.Quit()
            Progress.AusgabeText = strResult
            MsgBox("import erfolgreich")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Liegenschaftsmanagement), "Fehler " & vbNewLine & ex.Message, ex)
            ' Keeps an Excel process from being left running after an error.
            If ExcelAppObj IsNot Nothing Then ExcelAppObj.Quit()
        End Try
    End Sub

    ''' <summary>
    ''' Runs in two phases. The first rebuilds t_liegenschaft from the property workbook. The second
    ''' deletes all objects and their responsible persons and rebuilds them from the object
    ''' workbook, linking each object to a property by its liegid. The combined report is shown in
    ''' the progress form at the end.
    ''' </summary>
    Public Shared Sub ImportLiegenschaftTelreviaOOE(ByVal ds As TORTERIODataSource)
        ' Holds whichever Excel instance is currently open. The catch block quits only that one,
        ' because the first instance is already quit before the second starts.
        Dim ExcelAppObj As Object = Nothing
        Try
            Dim rl = 10
            Dim sp = 10
            Dim counter = 0

            Dim strFilename = "D:\Firma\Telrevia_OOE\Liegenschaftsdaten.xlsx"
            Dim strResult = ""
            ExcelAppObj = CreateObject("Excel.Application")
            ExcelAppObj.Visible = True
            ExcelAppObj.Workbooks.Open(strFilename)
            ExcelAppObj.Workbooks(1)
            Dim wsh = ExcelAppObj.Worksheets(1)
            wsh.Range("A1")
            Dim arr As Array = wsh.UsedRange.Value
            rl = UBound(arr, 1) - LBound(arr, 1) + 1
            sp = UBound(arr, 2) - LBound(arr, 2) + 1

            'Liegenschaften löschen
            Dim sql = "delete from t_liegenschaft"
            ' Only properties are deleted here. Objects and responsible persons are deleted at the
            ' start of phase two.
            ds.ExcecuteNonQuery(sql)
            Dim Progress = New BLL.FProgressform(0, rl)
            Progress.Show()
            For r = 2 To rl

                ' Pads the id from column 2 to six characters: 123 becomes "000000123", and
                ' Right(…, 6) gives "000123". Ids longer than six digits lose their leading
                ' digits.
                Dim liegidzv As String = "000000" & arr(r, 2)
                Dim liegid = Strings.Right(liegidzv, 6)
                Dim sqllieg = "select * from t_liegenschaft where liegid='" & SqlText(liegid) & "'" & vbNewLine
                ' Because the table was just emptied, a match only happens when the same id occurs
                ' twice in the sheet. The second row is then only reported.
                If ds.RunQuery(sqllieg).Rows.Count = 0 Then
                    Dim uey = New TORTERIO.BLL.InsertUpateManager(ds, "T_liegenschaft")
                    uey.AddDataParameter("liegid", liegid)
                    uey.AddDataParameter("Wirtschaftskoerper", arr(r, 3).ToString.TrimEnd)
                    uey.AddDataParameter("objekttyp", "")
                    If arr(r, 4) IsNot Nothing Then
                        uey.AddDataParameter("strasse", arr(r, 4).ToString.TrimEnd)
                    End If
                    If arr(r, 4) IsNot Nothing Then
                        'Steinmayrstraße 6
                        Dim vals = arr(r, 4).ToString.TrimEnd.Split(" ")
                        ' Uses the last space-separated word of the street cell as the house
                        ' number, so "Musterweg 12" gives "12". A street without a space is used
                        ' whole.
                        Dim hnr = vals(vals.Length - 1)
                        uey.AddDataParameter("hausnr", hnr)
                    End If
                    ' Columns 3, 5 and 6 are read with ToString without a Nothing check, so an
                    ' empty cell there throws and ends the import through the catch.
                    uey.AddDataParameter("plz", arr(r, 5).ToString.TrimEnd)
                    uey.AddDataParameter("ort", arr(r, 6).ToString.TrimEnd)
                    '10 Eigentumsverhältnis 
                    '(Miete/Eigentum/Gemischt)
                    If arr(r, 10) = "M" Then
                        ' Column 10 holds a one-letter code: M, E or G. Any other value leaves
                        ' eigentuemer unset.
                        uey.AddDataParameter("eigentuemer", "Miete")
                    ElseIf arr(r, 10) = "E" Then
                        uey.AddDataParameter("eigentuemer", "Eigentum")
                    ElseIf arr(r, 10) = "G" Then
                        uey.AddDataParameter("eigentuemer", "Gemischt")
                    End If
                    uey.AddDataParameter("nummer_kg", arr(r, 11))
                    If arr(r, 13) IsNot Nothing Then
                        uey.AddDataParameter("name_kg", arr(r, 13).ToString.TrimEnd)
                    End If
                    uey.AddDataParameter("eznr", arr(r, 12))
                    ' Puts the texts of columns 8 and 9 into the remark, separated by a line
                    ' break.
                    uey.AddDataParameter("anmerkung", arr(r, 8) & vbNewLine & arr(r, 9))
                    uey.AddDataParameter("lfnr", arr(r, 1).ToString.TrimEnd)
                    If arr(r, 14) IsNot Nothing Then
                        uey.AddDataParameter("GSTFL", arr(r, 14).ToString.TrimEnd)
                    End If
                    uey.PerformInsert()
                    counter += 1
                Else
                    ' Duplicate ids in the sheet are only noted in the report and are not counted.
                    strResult &= "Liegenschaft " & liegid & " ist bereits vorhanden" & vbNewLine
                End If
            Next
            strResult &= counter & " Zeilen hinzugefügt(Liegenschaft)" & vbNewLine
            ' The property workbook is closed here. A new Excel instance is started for the object
            ' workbook.
            ExcelAppObj.Quit()
            strResult &= vbNewLine & vbNewLine

            '############################################################################
            strFilename = "D:\Firma\Telrevia_OOE\Objektdaten.xlsx"
            Dim counterobj = 0
            ExcelAppObj = CreateObject("Excel.Application")
            ExcelAppObj.Visible = True
            ExcelAppObj.Workbooks.Open(strFilename)
            ExcelAppObj.Workbooks(1)
            wsh = ExcelAppObj.Worksheets(1)
            wsh.Range("A1")

            'objekte löschen
            sql = "delete from t_objekt"
            ' Objects and their responsible persons are deleted together, so no responsible-person
            ' row is left whose object no longer exists.
            ds.ExcecuteNonQuery(sql)
            sql = "delete from T_Objekt_VERANTWORTLICHE"
            ds.ExcecuteNonQuery(sql)
            strResult &= "Objekt gelöscht" & vbNewLine
            strResult &= "Objekt verantwortliche gelöscht" & vbNewLine
            ' Reuses arr, rl and sp for the second workbook. From here on, column 1 holds the
            ' property id, padded the same way as in phase one.
            arr = wsh.UsedRange.Value
            rl = UBound(arr, 1) - LBound(arr, 1) + 1
            sp = UBound(arr, 2) - LBound(arr, 2) + 1

            For r = 2 To rl

                Dim liegidzv = "000000" & arr(r, 1)
                Dim liegid = Strings.Right(liegidzv, 6)
                Dim sqllieg = "select * from t_liegenschaft where liegid='" & SqlText(liegid) & "'" & vbNewLine
                ' Objects whose property was not created in phase one are only reported.
                If ds.RunQuery(sqllieg).Rows.Count > 0 Then
                    'liegenschaft ist da befüllen-objekt
                    Dim uey = New TORTERIO.BLL.InsertUpateManager(ds, "T_Objekt")
                    uey.AddDataParameter("liegid", liegid)
                    Dim sqlobj = "select * from t_objekt where liegid='" & SqlText(liegid) & "'"
                    Dim dt = ds.RunQuery(sqlobj)
                    ' Numbers the objects of a property in row order: with no existing objects the
                    ' new one gets "001", with one it gets "002", and so on up to "006". With six
                    ' or more, no objid is set.
                    Select Case dt.Rows.Count
                        Case 0
                            uey.AddDataParameter("objid", "001")
                        Case 1
                            uey.AddDataParameter("objid", "002")
                        Case 2
                            uey.AddDataParameter("objid", "003")
                        Case 3
                            uey.AddDataParameter("objid", "004")
                        Case 4
                            uey.AddDataParameter("objid", "005")
                        Case 5
                            uey.AddDataParameter("objid", "006")
                    End Select
                    ' An object without a name gets a fixed placeholder name instead of staying
                    ' empty.
                    If arr(r, 2) IsNot Nothing Then
                        uey.AddDataParameter("bez", arr(r, 2))
                    Else
                        uey.AddDataParameter("bez", "Keine Bezeichnung")
                    End If
                    If arr(r, 8) IsNot Nothing Then
                        uey.AddDataParameter("nutz", arr(r, 8))
                    End If
                    If arr(r, 3) IsNot Nothing Then
                        uey.AddDataParameter("strasse", arr(r, 3))
                    End If
                    If arr(r, 3) IsNot Nothing Then
                        'Steinmayrstraße 6
                        Dim vals = arr(r, 3).ToString.TrimEnd.Split(" ")
                        Dim hnr = vals(vals.Length - 1)
                        uey.AddDataParameter("hausnr", hnr)
                    End If
                    ' dt was read before this insert, so its row count still tells whether this
                    ' was the first object of the property.
                    uey.PerformInsert()
                    strResult &= "Objekt: " & liegid & " hinzugefügt" & vbNewLine
                    counterobj += 1
                    'Objektverantwortlicher
                    If dt.Rows.Count = 0 Then
                        ' Only the first object of a property creates a responsible-person row.
                        ' Later objects of the same property only add a report line.
                        uey = New TORTERIO.BLL.InsertUpateManager(ds, "T_Objekt_VERANTWORTLICHE")
                        ' The key is the property id plus a fixed suffix, so "000123" gives
                        ' "000123-000".
                        uey.AddDataParameter("rkvid", liegid & "-000")
                        uey.AddDataParameter("Kategorie", "HV-Tech")
                        uey.AddDataParameter("Beschreibung", "HV-Tech")
                        Dim tpnr = ""
                        ' Column 22 holds a person's name, written with either the first name or
                        ' the last name first. Each known name is turned into a fixed personnel
                        ' number.
                        If arr(r, 22) = "Huber Max" Or arr(r, 22) = "Max Huber" Then
                            tpnr = "9000001"
                        ElseIf arr(r, 22) = "Bauer Eva" Or arr(r, 22) = "Eva Bauer" Then
                            tpnr = "9000002"
                        ElseIf arr(r, 22) = "Gruber Karl" Or arr(r, 22) = "Karl Gruber" Then
                            tpnr = "9000003"
                        ElseIf arr(r, 22) = "Wagner Lisa" Or arr(r, 22) = "Lisa Wagner" Then
                            tpnr = "9000004"
                        ElseIf arr(r, 22) = "Moser Paul" Or arr(r, 22) = "Paul Moser" Then
                            tpnr = "9000005"
                        ElseIf arr(r, 22) = "Hofer Jana" Or arr(r, 22) = "Jana Hofer" Then
                            tpnr = "9000006"
                        ElseIf arr(r, 22) = "Berger Otto" Or arr(r, 22) = "Otto Berger" Then
                            tpnr = "9000007"
                        Else
                            'checken
                            strResult &= "LiegID:" & liegid & " gibt es keinen verantwortlichen:" & arr(r, 22) & vbNewLine
                        End If
                        ' When no name matched, tpnr stays empty and the row is inserted anyway.
                        ' The only trace is the report line added above.
                        uey.AddDataParameter("pnr", tpnr)
                        uey.AddDataParameter("cruid", DRARALIOSecurityProvider.CurrentUser.ID)
                        uey.AddDataParameter("crdat", Now)
                        uey.PerformInsert()
                        strResult &= "Für liegid " & liegid & " objektverantwortlicher eingetragen pnr=" & tpnr & vbNewLine
                    Else
                        strResult &= "Für liegid " & liegid & " wurde kein objektverantwortlicher eingetragen(bereits vorhanden)" & vbNewLine
                    End If
                Else
                    strResult &= "Liegenschaft nicht vorhanden " & liegid & vbNewLine
                End If
            Next
            strResult &= counterobj & " Zeilen hinzugefügt(Objekt)" & vbNewLine

            ExcelAppObj.Quit()

            ' The progress form is used here only to show the collected report.
            Progress.AusgabeText = strResult
            MsgBox("import erfolgreich")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Liegenschaftsmanagement), "Fehler bei Import " & vbNewLine & ex.Message, ex)
            ' Quits only the instance that is still open; see the declaration of ExcelAppObj.
            If ExcelAppObj IsNot Nothing Then ExcelAppObj.Quit()
        End Try
    End Sub

    ''' <summary>
    ''' Adds plots from an Excel list as properties. A plot is skipped when a property with the same
    ''' cadastral number and plot number already exists; the liegid from the sheet is not checked.
    ''' </summary>
    Public Shared Sub ImportLiegenschaftenTelrelorTeil2(ByVal ds As TORTERIODataSource)
        Try
            Dim rl = 10
            Dim strFilename = "D:\Firma\Mag Telrelor\LiegenschaftenImportTelrelor.xlsx"
            Dim strResult = ""
            Dim ExcelAppObj = CreateObject("Excel.Application")
            ExcelAppObj.Visible = True
            ExcelAppObj.Workbooks.Open(strFilename)
            ExcelAppObj.Workbooks(1)
            Dim wsh = ExcelAppObj.Worksheets(1)
            wsh.Range("A1")
            Dim arr As Array = wsh.UsedRange.Value
            rl = UBound(arr, 1) - LBound(arr, 1) + 1
            Dim sp = UBound(arr, 2) - LBound(arr, 2) + 1

            ' Excel can be quit right after reading, because arr is a copy of the cell values that
            ' no longer depends on the workbook.
            ExcelAppObj.Quit()

            Dim Progress = New BLL.FProgressform(0, rl)
            Progress.Show()

            For r = 2 To rl
                Dim liegidzv As String = "000000" & arr(r, 1)
                ' Pads the id to six characters the same way as the other imports, so 42 becomes
                ' "000042".
                Dim liegid = Strings.Right(liegidzv, 6)
                Dim nummer_kg As String = arr(r, 2)
                Dim gstnr As String = arr(r, 3)
                Dim adresse As String = arr(r, 4)
                Dim eznr As String = arr(r, 5)
                'Details ander numemr_kg
                Dim sqlnummer_kg = "select * from ldb_tblkg where kgnr='" & SqlText(nummer_kg) & "'"
                ' Looks up the cadastral name for the report text. An unknown number leaves Bez
                ' empty and does not stop the row.
                Dim dtnummer_kg = ds.RunQuery(sqlnummer_kg)
                Dim Bez = ""
                If dtnummer_kg.Rows.Count > 0 Then
                    Bez = dtnummer_kg.Rows(0).Item("kgbez")
                End If

                ' Finds duplicates by cadastral number and plot number, so a plot already stored
                ' under another liegid is not inserted again.
                Dim sqllieg = "select * from t_liegenschaft where nummer_kg='" & SqlText(nummer_kg) & "' and gstnr='" & SqlText(gstnr) & "'"
                If ds.RunQuery(sqllieg).Rows.Count = 0 Then
                    Dim uey = New TORTERIO.BLL.InsertUpateManager(ds, "T_liegenschaft")
                    uey.AddDataParameter("liegid", liegid)
                    ' With gstnr "12/3", nummer_kg "45201" and Bez "Nord", this gives "Grundstück
                    ' Nr.:12/3; KG:45201 Nord".
                    uey.AddDataParameter("wirtschaftskoerper", "Grundstück Nr.:" & gstnr & "; KG:" & nummer_kg & " " & Bez)
                    uey.AddDataParameter("strasse", "keine")
                    uey.AddDataParameter("hausnr", "keine")
                    uey.AddDataParameter("plz", "4400")
                    uey.AddDataParameter("ort", "Telrelor")
                    uey.AddDataParameter("name_Bezirk", "Telrelor-Stadt")
                    uey.AddDataParameter("nummer_kg", nummer_kg)
                    uey.AddDataParameter("gstnr", gstnr)
                    ' The query value of this map-server address is the cadastral number followed
                    ' directly by the plot number, so "45201" and "12/3" become "4520112/3".
                    Dim doris_link$ = "http://gisserver.example/cgi-bin/mapserv?map=/home/samba/gisdaten/mapserver/map/magmap.map&mode=itemquery&mapext=shapes&buffer=50&mapsize=800%20600&qlayer=Gnrsuche&qitem=GSTNR&qstring='" & nummer_kg & gstnr & "'"
                    uey.AddDataParameter("doris_link", doris_link)
                    uey.AddDataParameter("objekttyp", "GRUNDSTÜCKE")
                    uey.AddDataParameter("Eigentuemer", "Stadt Telrelor")
                    uey.AddDataParameter("name_gemeinde", "Telrelor")
                    uey.AddDataParameter("eznr", eznr)
                    uey.PerformInsert()
                Else
                    ' Reports the sheet row that was skipped, so it can be found in the workbook.
                    strResult &= "Eintrag vorhanden liegid:" & liegid & " excelzeile:" & r & " nummer_kg:" & nummer_kg & " gstrn:" & gstnr & vbNewLine
                End If

            Next

            Progress.AusgabeText = strResult
        Catch ex As Exception
            LogHandler.ShowError(GetType(Liegenschaftsmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the second worksheet and only compares its plots with t_liegenschaft. The loop writes
    ''' nothing to the database; it only builds the report text.
    ''' </summary>
    Public Shared Sub ImportLiegenschaftenTelrelorTeil3Grundstuecke(ByVal ds As TORTERIODataSource)
        Try
            Dim rl = 10
            Dim strFilename = "D:\Firma\Mag Telrelor\STGM Häuser 2015-ET-Verw.xls"
            Dim strResult = ""
            Dim ExcelAppObj = CreateObject("Excel.Application")
            ExcelAppObj.Visible = True
            ExcelAppObj.Workbooks.Open(strFilename)
            ExcelAppObj.Workbooks(1)
            ' This import reads worksheet 2, unlike the other imports, which read worksheet 1.
            Dim wsh = ExcelAppObj.Worksheets(2)
            wsh.Range("A1")
            Dim arr As Array = wsh.UsedRange.Value
            rl = UBound(arr, 1) - LBound(arr, 1) + 1
            Dim sp = UBound(arr, 2) - LBound(arr, 2) + 1

            ExcelAppObj.Quit()
            Dim Progress = New BLL.FProgressform(0, rl)
            Progress.Show()

            For r = 2 To rl
                ' Column 3 holds the cadastral number and the plot number joined together. The
                ' first five characters are the cadastral number and the rest is the plot number,
                ' so "4520112/3" gives "45201" and "12/3". A cell shorter than five characters
                ' makes Right throw, which ends the loop through the catch.
                Dim nummer_kg As String = Left(arr(r, 3), 5)
                Dim gstnr As String = Right(arr(r, 3), Len(arr(r, 3)) - 5)
                'Details ander numemr_kg
                Dim sqlnummer_kg = "select * from ldb_tblkg where kgnr='" & SqlText(nummer_kg) & "'"
                Dim dtnummer_kg = ds.RunQuery(sqlnummer_kg)
                Dim Bez = ""
                If dtnummer_kg.Rows.Count > 0 Then
                    Bez = dtnummer_kg.Rows(0).Item("kgbez")
                End If

                Dim sqllieg = "select * from t_liegenschaft where nummer_kg='" & SqlText(nummer_kg) & "' and gstnr='" & SqlText(gstnr) & "'"
                ' Uses the same duplicate test as the other plot imports: the cadastral number and
                ' the plot number.
                If ds.RunQuery(sqllieg).Rows.Count = 0 Then
                    strResult &= "Liegenschaft hinzugefügt  Grundstück Nr.:" & gstnr & "; KG:" & nummer_kg & " " & Bez & vbNewLine
                Else
                    strResult &= "Eintrag vorhanden   excelzeile:" & r & " nummer_kg:" & nummer_kg & " gstrn:" & gstnr & vbNewLine
                End If
            Next

            Progress.AusgabeText = strResult
        Catch ex As Exception
            LogHandler.ShowError(GetType(Liegenschaftsmanagement), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub


    Public Shared Sub ImportLiegenschaftenTelrelorTeil4Grundstuecke(ByVal ds As TORTERIODataSource)
    End Sub

    ''' <summary>
    ''' Inserts one plot row with no check for an existing one. Errors are not caught here, so they
    ''' reach the caller.
    ''' </summary>
    Public Shared Sub InsertGST(ByVal ds As TORTERIODataSource, ByVal kgnr$, ByVal gstnr$, ByVal eznr$, ByVal adresse$, ByVal anmerkung$)
        Dim uy = New TORTERIO.BLL.InsertUpateManager(ds, "LDB_TBLGrundstueck")
        uy.AddDataParameter("KGNR", kgnr)
        uy.AddDataParameter("GSTNR", gstnr)
        uy.AddDataParameter("EZNR", eznr)
        uy.AddDataParameter("GSTADR", adresse)
        uy.AddDataParameter("ANMERKUNG", anmerkung)
        uy.PerformInsert()
    End Sub

    ''' <summary>
    ''' Inserts a land-register entry only if the combination of gbnr and eznr is not stored yet.
    ''' Errors are not reported to the caller.
    ''' </summary>
    Public Shared Sub InsertEZ(ByVal ds As TORTERIODataSource, ByVal gbnr As String, ByVal eznr As String, ByVal bezeichnung As String)
        Try
            Dim countsql = "select * from ldb_tblez where gbnr='" & SqlText(gbnr) & "' and eznr='" & SqlText(eznr) & "' "
            Dim dt = ds.RunQuery(countsql)
            If dt.Rows.Count = 0 Then
                Dim uy = New TORTERIO.BLL.InsertUpateManager(ds, "LDB_TBLEZ")
                uy.AddDataParameter("GBNR", gbnr)
                uy.AddDataParameter("EZNR", eznr)
                uy.AddDataParameter("EZBEZ", bezeichnung)
                uy.PerformInsert()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Inserts one usage section of a plot. GBNR is written only here; UpdateGSTBenAbschn neither
    ''' uses it as a key nor changes it.
    ''' </summary>
    Public Shared Sub InsertGSTBenAbschn(ByVal ds As TORTERIODataSource, ByVal kgnr As String, ByVal gstnr As String, ByVal eznr As String, ByVal abschnNr As String, ByVal nunr As String, ByVal benArt As String, ByVal flaeche As Integer, ByVal g As String, ByVal vermessung As String, ByVal GBNR As String)
        Dim uy = New TORTERIO.BLL.InsertUpateManager(ds, "LDB_TBLBenuetzAbschn")
        uy.AddDataParameter("KGNR", kgnr)
        uy.AddDataParameter("GSTNR", gstnr)
        uy.AddDataParameter("EZNR", eznr)
        uy.AddDataParameter("ABSCHNNR", abschnNr)
        uy.AddDataParameter("FLAECHE", flaeche)
        uy.AddDataParameter("NUNR", nunr)
        uy.AddDataParameter("BENUETZARTNR", benArt)
        uy.AddDataParameter("G", g)
        uy.AddDataParameter("VERMESSUNG", vermessung)
        uy.AddDataParameter("gbnr", GBNR)

        uy.PerformInsert()
    End Sub

    ''' <summary>
    ''' Changes area, usage and survey data of one existing usage section. Errors are passed on to
    ''' the caller.
    ''' </summary>
    Public Shared Sub UpdateGSTBenAbschn(ByVal ds As TORTERIODataSource, ByVal kgnr As String, ByVal gstnr As String, ByVal eznr As String, ByVal abschnNr As String, ByVal nunr As String, ByVal benArt As String, ByVal flaeche As Integer, ByVal g As String, ByVal vermessung As String)
        Dim uy = New TORTERIO.BLL.InsertUpateManager(ds, "LDB_TBLBenuetzAbschn")
        ' The four where-parameters together select the section: cadastral number, plot number,
        ' land-register entry and section number.
        uy.AddWhereParameter("KGNR", kgnr)
        uy.AddWhereParameter("GSTNR", gstnr)
        uy.AddWhereParameter("EZNR", eznr)
        uy.AddWhereParameter("ABSCHNNR", abschnNr)

        uy.AddDataParameter("FLAECHE", flaeche)
        uy.AddDataParameter("NUNR", nunr)
        uy.AddDataParameter("BENUETZARTNR", benArt)
        uy.AddDataParameter("G", g)
        uy.AddDataParameter("VERMESSUNG", vermessung)
        uy.PerformUpdate()
    End Sub

    ''' <summary>
    ''' Updates existing objects from the second worksheet of the workbook. Column 1 is liegid,
    ''' column 2 is objid, and row 1 holds the column headers. Rows whose object does not exist are
    ''' skipped without a report line.
    ''' </summary>
    Public Shared Sub ImportLiegenschaftenMagMeldatia(ByVal ds As TORTERIODataSource)
        Try
            Dim rl = 10
            Dim sp2 = 10
            Dim sp = 10
            Dim strFilename = "C:\Temp\DWH-LGListe-Import.xlsx"
            Dim strResult = ""
            Dim ExcelAppObj = CreateObject("Excel.Application")
            ExcelAppObj.Visible = True
            ExcelAppObj.Workbooks.Open(strFilename)
            ExcelAppObj.Workbooks(1)
            Dim wsh = ExcelAppObj.Worksheets(1)
            wsh.Range("A1")
            ' The first worksheet is only addressed; the data that is read comes from worksheet 2.
            wsh = ExcelAppObj.Worksheets(2)
            wsh.Range("A1")
            ' Here sp2 is the row count and sp is the column count of worksheet 2.
            Dim arr As Array = wsh.UsedRange.Value
            sp2 = UBound(arr, 1) - LBound(arr, 1) + 1
            sp = UBound(arr, 2) - LBound(arr, 2) + 1

            ExcelAppObj.Quit()

            Dim Progress = New BLL.FProgressform(0, rl + sp)
            Progress.Show()

            Dim dicSpName As New Dictionary(Of String, Integer)
            For spalte = 1 To sp
                ' Maps each header to its column number, leaving out three named headers. A header
                ' that occurs twice makes Dictionary.Add throw, which ends the import before any
                ' update is made.
                If arr(1, spalte) <> "Kategorie" AndAlso arr(1, spalte) <> "Person" AndAlso arr(1, spalte) <> "Beschreibung" Then
                    dicSpName.Add(arr(1, spalte), spalte)
                End If
            Next
            ' Kept in lower case because each header is lowered before this check, so "LIEGID" and
            ' "LiegID" are skipped as well.
            Dim namesNoUpdate As New List(Of String)
            namesNoUpdate.Add("liegid")
            namesNoUpdate.Add("objid")
            For r = 2 To sp2

                Dim liegid As String = arr(r, 1)
                Dim objid As String = arr(r, 2)
                Dim sql = "select * from t_objekt where liegid='" & SqlText(liegid) & "' and objid='" & SqlText(objid) & "'"
                Dim dt = ds.RunQuery(sql)
                If dt.Rows.Count <> 0 Then
                    'update Test 
                    Dim uey = New TORTERIO.BLL.InsertUpateManager(ds, "t_objekt")
                    Dim n = 1
                    Dim Update = False
                    For Each itm As String In dicSpName.Keys
                        ' Key columns are never written, because they identify the row in the
                        ' where clause.
                        If namesNoUpdate.Contains(itm.ToLower) = False Then
                            ' Skips empty cells, database nulls and the literal text "NULL", as
                            ' well as a fixed list of responsibility columns.
                            If arr(r, dicSpName(itm)) IsNot DBNull.Value AndAlso arr(r, dicSpName(itm)) IsNot Nothing AndAlso arr(r, dicSpName(itm)).ToString <> "NULL" _
                                AndAlso itm <> "MANAGEMENT_INT" AndAlso itm <> "BETR_HOCHBAU" _
                                AndAlso itm <> "BETR_HAUSTECH" AndAlso itm <> "ALARM_AUFZUEGE" _
                                AndAlso itm <> "ALARM_HEIZUNG" AndAlso itm <> "ALARM_ZUTRITT" _
                                AndAlso itm <> "BRAND_BEAUF" AndAlso itm <> "MEDTECHN" AndAlso itm <> "REIN_ANSPRECH" AndAlso itm <> "BETREUUNG_INT" AndAlso itm <> "BETREUUNG_EXT" Then
                                ' Of the remaining columns, only STRASSE is actually added to the
                                ' update, so at most one field changes per object.
                                If itm = "STRASSE" Then
                                    uey.AddDataParameter(itm, arr(r, dicSpName(itm)))
                                    Update = True
                                End If
                            End If
                        End If
                        n += 1
                    Next
                    ' Without any data parameter no update is run, but the report line below is
                    ' still written.
                    If Update = True Then
                        uey.AddWhereParameter("liegid", liegid)
                        uey.AddWhereParameter("objid", objid)
                        uey.PerformUpdate()
                    End If
                    strResult &= "Objekt upgedatet  LIEGID=" & liegid & " objekt=" & objid & vbNewLine
                End If

            Next
            Progress.AusgabeText = strResult

        Catch ex As Exception
            LogHandler.ShowError(GetType(Liegenschaftsmanagement), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    'Kategorie eintragen
    Public Shared Function InsertKategorieModul(ByVal ds As TORTERIODataSource, ByVal RKVID$, ByVal Kategorie$, ByVal Beschreibung$, ByVal tpnr$) As Boolean
        ' Creates or updates a responsible-person entry, keyed by rkvid and kategorie. It returns
        ' True after either path and False after a logged error.
        Try
            'Testen ob der datensatz schon vorhanden ist:
            Dim sql = "select * from t_objekt_verantwortliche where rkvid='" & SqlText(RKVID) & "' and kategorie='" & SqlText(Kategorie) & "'"
            ' An empty result leads to an insert; otherwise the existing row or rows with this key
            ' are updated.
            Dim dt = ds.RunQuery(sql)
            If dt.Rows.Count = 0 Then
                Dim uy = New TORTERIO.BLL.InsertUpateManager(ds, "t_objekt_verantwortliche")
                uy.AddDataParameter("rkvid", RKVID)
                uy.AddDataParameter("kategorie", Kategorie)
                uy.AddDataParameter("Beschreibung", Beschreibung)
                uy.AddDataParameter("PNR", tpnr)
                uy.AddDataParameter("CRDAT", Now)
                uy.AddDataParameter("CRUID", "509")
                uy.PerformInsert()
                Return True
            Else
                ' The update changes only the personnel number and the change fields. Beschreibung
                ' and the creation fields of the existing row stay as they are.
                Dim uy = New TORTERIO.BLL.InsertUpateManager(ds, "t_objekt_verantwortliche")
                uy.AddDataParameter("PNR", tpnr)
                uy.AddDataParameter("CHDAT", Now)
                uy.AddDataParameter("CHUID", "509")
                uy.AddWhereParameter("rkvid", RKVID)
                uy.AddWhereParameter("kategorie", Kategorie)
                uy.PerformUpdate()
                Return True
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DBLayer), "Fehler beim Einfügen der Zeile" & ex.Message, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed PNR of the first person whose knam equals the short name. Both an empty
    ''' argument and no match give an empty string.
    ''' </summary>
    Public Shared Function GetIPNRFromKuerzel(ByVal ds As TORTERIODataSource, ByVal Kuerzel As String) As String
        GetIPNRFromKuerzel = ""
        If Kuerzel <> "" Then
            ' The short name is compared exactly, so leading or trailing spaces in Kuerzel prevent
            ' a match.
            Dim sql = "select PNR from T_FMS_Person where knam='" & SqlText(Kuerzel) & "'"
            Dim dt As DataTable = ds.RunQuery(sql)
            If dt.Rows.Count > 0 Then
                GetIPNRFromKuerzel = Trim(dt.Rows(0).Item("PNR").ToString)
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks up each comma-separated short name and ends each result with a semicolon. For example,
    ''' "AB,XY" with only AB known gives "123;;". An empty input gives "".
    ''' </summary>
    Public Shared Function GetPNRsFromKuerzels(ByVal ds As TORTERIODataSource, ByVal Kuerzels As String) As String
        Try
            Dim ret = ""
            If Kuerzels <> "" Then
                ' The parts are not trimmed, so in "AB, XY" the second lookup searches for " XY"
                ' with the leading space.
                For Each s As String In Kuerzels.Split(",")
                    ret &= GetIPNRFromKuerzel(ds, s) & ";"
                Next
            End If
            Return ret
        Catch ex As Exception
            LogHandler.ShowError(GetType(BLL.FMCommon), "Fehler beim Auslesen der Personen " & vbNewLine & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed PNR of the first person whose ident contains the given text anywhere.
    ''' When several persons match, which one comes first depends on the database, because the query
    ''' has no order by.
    ''' </summary>
    Public Shared Function GetPNRFromIdent(ByVal ds As TORTERIODataSource, ByVal Ident As String) As String
        GetPNRFromIdent = ""
        If Ident <> "" Then
            ' The LIKE pattern has a wildcard on each side, so a short text such as "a" matches
            ' many persons.
            Dim sql = "select PNR from T_FMS_Person where ident like '%" & SqlText(Ident) & "%'"
            Dim dt As DataTable = ds.RunQuery(sql)
            If dt.Rows.Count > 0 Then
                GetPNRFromIdent = Trim(dt.Rows(0).Item("PNR").ToString)
            End If
        End If
    End Function

    ''' <summary>
    ''' Works like GetPNRsFromKuerzels, but looks up each comma-separated part with GetPNRFromIdent.
    ''' </summary>
    Public Shared Function GetPNRsFromIdent(ByVal ds As TORTERIODataSource, ByVal Ident As String) As String
        Try
            Dim ret = ""
            If Ident <> "" Then
                For Each s As String In Ident.Split(",")
                    ret &= GetPNRFromIdent(ds, s) & ";"
                Next
            End If
            Return ret
        Catch ex As Exception
            LogHandler.ShowError(GetType(BLL.FMCommon), "Fehler beim Auslesen der Personen " & vbNewLine & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed IDENT of the first person whose knam equals the short name, or "" for an
    ''' empty argument or no match.
    ''' </summary>
    Public Shared Function GetIdentFromKuerzel(ByVal ds As TORTERIODataSource, ByVal Kuerzel As String) As String
        GetIdentFromKuerzel = ""
        If Kuerzel <> "" Then
            Dim sql = "select IDENT from T_FMS_Person where knam='" & SqlText(Kuerzel) & "'"
            Dim dt As DataTable = ds.RunQuery(sql)
            If dt.Rows.Count > 0 Then
                GetIdentFromKuerzel = Trim(dt.Rows(0).Item("IDENT").ToString)
            End If
        End If
    End Function

    ''' <summary>
    ''' Joins the idents of the comma-separated short names with commas.
    ''' </summary>
    Public Shared Function GetIdentsFromKuerzels(ByVal ds As TORTERIODataSource, ByVal Kuerzels As String) As String
        Try
            Dim ret = ""
            If Kuerzels <> "" Then
                For Each s As String In Kuerzels.Split(",")
                    ret &= GetIdentFromKuerzel(ds, s) & ","
                Next
            End If
            ' TrimEnd removes every trailing comma, so results for unknown names at the end
            ' disappear completely: "A,B" with B unknown gives "X" rather than "X,".
            ret = ret.TrimEnd(",")
            Return ret
        Catch ex As Exception
            LogHandler.ShowError(GetType(BLL.FMCommon), "Fehler beim Auslesen der Personen " & vbNewLine & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Adds public-land plots from an Excel list, with columns for cadastral number, plot number
    ''' and plot area. Each new property gets the next free liegid.
    ''' </summary>
    Public Shared Sub ImportLiegenschaftenOeffentlichesGutTelrelor(ByVal ds As TORTERIODataSource)
        Try
            Dim rl = 10

            Dim strFilename = "D:\Firma\Mag Telrelor\gnr_oeffgut.xls"
            Dim strResult = ""
            Dim ExcelAppObj = CreateObject("Excel.Application")
            ExcelAppObj.Visible = True
            ExcelAppObj.Workbooks.Open(strFilename)
            ExcelAppObj.Workbooks(1)
            Dim wsh = ExcelAppObj.Worksheets(1)
            wsh.Range("A1")
            Dim arr As Array = wsh.UsedRange.Value
            rl = UBound(arr, 1) - LBound(arr, 1) + 1
            Dim sp = UBound(arr, 2) - LBound(arr, 2) + 1

            ExcelAppObj.Quit()

            Dim Progress = New BLL.FProgressform(0, rl)
            Progress.Show()

            For r = 2 To rl
                ' Called for every row, including rows that turn out to be duplicates. Because
                ' each insert raises the highest stored liegid, the next call returns the next id.
                Dim liegid = GetNewLiegId(ds)
                Dim nummer_kg As String = arr(r, 1)
                Dim gstnr As String = arr(r, 2)
                Dim gstfl As String = arr(r, 3)
                'Details ander numemr_kg
                Dim sqlnummer_kg = "select * from ldb_tblkg where kgnr='" & SqlText(nummer_kg) & "'"
                Dim dtnummer_kg = ds.RunQuery(sqlnummer_kg)
                Dim Bez = ""
                If dtnummer_kg.Rows.Count > 0 Then
                    Bez = dtnummer_kg.Rows(0).Item("kgbez")
                End If

                ' Finds duplicates by cadastral number and plot number, as in
                ' ImportLiegenschaftenTelrelorTeil2.
                Dim sqllieg = "select * from t_liegenschaft where nummer_kg='" & SqlText(nummer_kg) & "' and gstnr='" & SqlText(gstnr) & "'"
                If ds.RunQuery(sqllieg).Rows.Count = 0 Then
                    Dim uey = New TORTERIO.BLL.InsertUpateManager(ds, "T_liegenschaft")
                    uey.AddDataParameter("liegid", liegid)
                    uey.AddDataParameter("wirtschaftskoerper", "Öffentliches Gut Nr.:" & gstnr & "; KG:" & nummer_kg & " " & Bez)
                    uey.AddDataParameter("strasse", "keine")
                    uey.AddDataParameter("hausnr", "keine")
                    uey.AddDataParameter("plz", "4400")
                    uey.AddDataParameter("ort", "Telrelor")
                    uey.AddDataParameter("name_Bezirk", "Telrelor-Stadt")
                    uey.AddDataParameter("nummer_kg", nummer_kg)
                    uey.AddDataParameter("gstnr", gstnr)
                    uey.AddDataParameter("gstfl", gstfl)

                    Dim doris_link$ = "http://gisserver.example/cgi-bin/mapserv?map=/home/samba/gisdaten/mapserver/map/magmap.map&mode=itemquery&mapext=shapes&buffer=50&mapsize=800%20600&qlayer=Gnrsuche&qitem=GSTNR&qstring='" & nummer_kg & gstnr & "'"
                    uey.AddDataParameter("doris_link", doris_link)
                    uey.AddDataParameter("objekttyp", "Öffentliches Gut")
                    uey.AddDataParameter("Eigentuemer", "Stadt Telrelor")
                    uey.AddDataParameter("name_gemeinde", "Telrelor")

                    uey.PerformInsert()
                    strResult &= "Liegenschaft hinzugefügt  Grundstück Nr.:" & gstnr & "; KG:" & nummer_kg & " " & Bez & vbNewLine
                Else
                    strResult &= "Eintrag vorhanden   excelzeile:" & r & " nummer_kg:" & nummer_kg & " gstrn:" & gstnr & vbNewLine
                End If
            Next

            Progress.AusgabeText = strResult
        Catch ex As Exception
            LogHandler.ShowError(GetType(Liegenschaftsmanagement), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the highest stored liegid, incremented by IncrementLiegId. If the query returns no
    ''' rows, Rows(0) throws, the error is swallowed and the result stays "000000".
    ''' </summary>
    Public Shared Function GetNewLiegId(ByVal ds As TORTERIODataSource) As String
        Dim tmp = "000000"
        Try
            ' The ids are compared as text, so the highest one is found correctly only when all
            ' ids have the same length, as the six-character padding used by the imports gives
            ' them.
            Dim sql = "SELECT LIEGID FROM T_LIEGENSCHAFT order by Liegid desc"
            tmp = ds.RunQuery(sql).Rows(0).Item("liegid")
            ' An empty stored id restarts the numbering at "000001".
            If tmp <> String.Empty Then
                tmp = IncrementLiegId(tmp)
            Else
                tmp = "000001"
            End If
        Catch ex As Exception

        End Try
        Return tmp
    End Function

    ''' <summary>
    ''' Increments a fixed-length code from the right, with carry. Digits run from 0 to 9 and
    ''' letters from A to Z, and input is upper-cased first.
    ''' </summary>
    Public Shared Function IncrementLiegId(ByVal liegid As String) As String
        ' String to char array
        Dim a As Char() = liegid.ToUpper().ToCharArray()
        ' Reverse array
        Array.Reverse(a)
        ' The array is reversed so that index 0 is the rightmost character, where the increment
        ' starts.
        Dim carry As Boolean = False
        ' Loop over reversed array
        For i As Integer = 0 To a.Length - 1
            Dim c As Char = a(i)

            ' From 0 to 9
            ' Otherwise Z to A
            Dim v As Integer = 1
            ' For example, "000009" reversed is "900000". The 9 becomes 0 with a carry, then the
            ' next 0 becomes 1 and the loop stops, so the result is "000010".
            If Integer.TryParse(c, v) Then
                If c = "9"c Then
                    carry = True
                    a(i) = "0"c
                Else
                    ' Val gives the digit's value. For example, "3" becomes the one-character
                    ' string "4", which is stored as a Char.
                    a(i) = (Val(c) + 1).ToString
                End If
            ElseIf c = "Z"c Then
                carry = True
                a(i) = "A"c
            Else
                ' Any character that is neither a digit nor Z moves to the next character code.
                ' For example, "00000Y" becomes "00000Z", and "00000Z" becomes "00001A" through
                ' the carry.
                a(i) = Chr(Asc(c) + 1)
            End If
            ' No carry; exit loop
            If Not carry Then
                Exit For
            End If

            ' Resets the flag after a carry, so the next position stops the loop unless it rolls
            ' over too. If every position rolls over, as with "999999", the result is "000000" and
            ' the length stays the same.
            carry = False
        Next
        ' Reverse back and print
        Array.Reverse(a)
        ' Joins the characters, which are back in their original order, into the result string.
        Dim tmp As String = ""
        For Each itm In a
            tmp &= itm
        Next
        Return tmp
    End Function

    ''' <summary>
    ''' Updates existing properties from a well list in which each record spans four sheet rows. The
    ''' first row of a record gives the data fields, and column 7 of all four rows forms the remark.
    ''' </summary>
    Public Shared Sub BrunnenImportMagMeldatia(ByVal ds As TORTERIODataSource)
        Dim ExcelAppObj As Object = Nothing
        Try
            Dim rl = 10
            Dim sp2 = 10
            Dim sp = 10
            Dim strFilename = "c:\Temp\import\LG-Liste-Brunnen-Import.xls"
            Dim strResult = ""
            ExcelAppObj = CreateObject("Excel.Application")
            ExcelAppObj.Visible = True
            ExcelAppObj.Workbooks.Open(strFilename)
            ExcelAppObj.Workbooks(1)
            Dim wsh = ExcelAppObj.Worksheets(1)
            wsh.Range("A1")

            Dim arr As Array = wsh.UsedRange.Value
            rl = UBound(arr, 1) - LBound(arr, 1) + 1
            sp2 = UBound(arr, 2) - LBound(arr, 2) + 1

            ExcelAppObj.Quit()
            Dim liegid As String = ""
            Dim Progress = New BLL.FProgressform(0, rl)
            Progress.Show()

            ' Row 1 holds headers. The loop variable is advanced inside the body, so each pass
            ' consumes one four-row record.
            For r = 2 To rl
                ' Rows with an empty column 1 are skipped, one at a time.
                If arr(r, 1) <> "" Then
                    ' Pads the id to six characters, the same way as the other imports.
                    liegid = Strings.Right("000000" & arr(r, 1), 6)
                    Dim sqllieg = "select * from t_liegenschaft where liegid='" & SqlText(liegid) & "'"
                    Dim dt = ds.RunQuery(sqllieg)
                    ' The update parameters are collected before it is known whether the property
                    ' exists, because the remark collection below has to advance r in either case.
                    Dim uey = New TORTERIO.BLL.InsertUpateManager(ds, "t_liegenschaft")

                    uey.AddDataParameter("liegwidmung", arr(r, 3))
                    uey.AddDataParameter("eigentuemer", arr(r, 4))

                    uey.AddDataParameter("strasse_1", arr(r, 5))
                    uey.AddDataParameter("hausnr_1", arr(r, 6))

                    ' Joins column 7 of the record's four rows with line breaks. After the third
                    ' increment, r points at the last row of the record, so the For step moves on
                    ' to the next record.
                    Dim anmerking As String = arr(r, 7) & vbNewLine
                    r = r + 1
                    anmerking &= arr(r, 7) & vbNewLine
                    r = r + 1
                    anmerking &= arr(r, 7) & vbNewLine
                    r = r + 1
                    anmerking &= arr(r, 7) & vbNewLine
                    uey.AddDataParameter("anmerkung", anmerking)


                    'Update einfügen
                    If dt.Rows.Count = 0 Then
                        strResult &= "Liegenschaft nicht angelegt- " & liegid & vbNewLine
                    Else
                        ' Only existing properties are updated. For missing ones, a line is added
                        ' to the report.
                        uey.AddWhereParameter("liegid", liegid)
                        uey.PerformUpdate()
                    End If
                End If
            Next
            Progress.AusgabeText = strResult
            ExcelAppObj.Quit()
            MsgBox("Import erfolgreich")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Mietflaechenmanagement), "Fehler beim Import der Areale und Mieter " & vbNewLine & ex.Message, ex)

            ExcelAppObj.Quit()
        End Try
    End Sub

    ''' <summary>
    ''' Updates address, owner and asset data of existing properties from a fixed list, matched by
    ''' the padded liegid in column 1.
    ''' </summary>
    Public Shared Sub Liegenschaftsupdate(ByVal ds As TORTERIODataSource)
        Dim ExcelAppObj As Object = Nothing
        Try
            ' The loop runs over rows 2 to 84 of the array, whatever the size of the sheet.
            Dim rl = 84
            Dim sp2 = 10
            Dim sp = 10
            Dim strFilename = "c:\Temp\import\gf-dwh-import_fuerObjekttyp50.xlsx"
            Dim strResult = ""
            ExcelAppObj = CreateObject("Excel.Application")
            ExcelAppObj.Visible = True
            ExcelAppObj.Workbooks.Open(strFilename)
            ExcelAppObj.Workbooks(1)
            Dim wsh = ExcelAppObj.Worksheets(1)
            wsh.Range("A1")

            Dim arr As Array = wsh.UsedRange.Value

            ExcelAppObj.Quit()
            Dim liegid As String = ""
            Dim Progress = New BLL.FProgressform(0, rl)
            Progress.Show()

            ' Missing properties are only reported, never inserted.
            For r = 2 To rl
                If arr(r, 1).ToString <> "" Then
                    liegid = Strings.Right("000000" & arr(r, 1), 6)
                    Dim sqllieg = "select * from t_liegenschaft where liegid='" & SqlText(liegid) & "'"
                    Dim dt = ds.RunQuery(sqllieg)
                    Dim uey = New TORTERIO.BLL.InsertUpateManager(ds, "t_liegenschaft")

                    ' Reads columns 6, 7, 8, 10, 30 and 31 as they are. An empty cell is passed on
                    ' as Nothing.
                    uey.AddDataParameter("plz", arr(r, 6))
                    uey.AddDataParameter("Ort", arr(r, 7))
                    uey.AddDataParameter("sap_anlagen_nr", arr(r, 8))
                    uey.AddDataParameter("eigentuemer", arr(r, 10))
                    uey.AddDataParameter("hausnr", arr(r, 30))
                    uey.AddDataParameter("strasse_1", arr(r, 31))


                    'Update einfügen
                    If dt.Rows.Count = 0 Then
                        strResult &= "Liegenschaft nicht angelegt- " & liegid & vbNewLine
                    Else
                        uey.AddWhereParameter("liegid", liegid)
                        uey.PerformUpdate()
                    End If
                End If
            Next
            Progress.AusgabeText = strResult
            ExcelAppObj.Quit()
            MsgBox("Import erfolgreich")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Mietflaechenmanagement), "Fehler beim Import der Areale und Mieter " & vbNewLine & ex.Message, ex)

            ExcelAppObj.Quit()
        End Try
    End Sub

    ''' <summary>
    ''' Doubles every single quote, so a value can be placed inside a single-quoted SQL string
    ''' literal: O'Brien becomes O''Brien. Nothing and DBNull turn into an empty string through
    ''' Convert.ToString.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function


#End Region

End Class
