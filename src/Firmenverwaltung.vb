' Imports company and contact data into the company tables and copies it onward into person
' records and other properties. Three routines read an Excel worksheet through late-bound COM
' automation: each copies the whole used range into an array, quits Excel and then walks the rows
' from the second one on. The other two routines start from rows already in the database.
' FirmenToPersonalImport reads the company and contact tables that the spreadsheet imports fill,
' so its output depends on them having run. Each routine builds up a log text, shows it in a
' message window at the end, and passes any exception to LogHandler.
Imports TORTERIO
Imports TORTERIO.BLL


Imports Microsoft.WindowsAPICodePack.Dialogs
Imports TORTERIO.XMLStructure

Public Class Firmenverwaltung
    ''' <summary>
    ''' Person-type ids stamped on t_fms_person rows created from companies and from their contacts.
    ''' FirmenToPersonalImport deletes by these ids on each run and registers them in
    ''' T_FMS_PERSON_TYP.
    ''' </summary>
    Const perstypeFirmaToPers = 10005
    Const perstypeAnsprechpersonToPers = 10010

    ''' <summary>
    ''' Concatenating with an empty string turns Nothing into "" and any other value into its text.
    ''' Each single quote is then doubled so the value can sit inside a quoted SQL literal; for
    ''' example Kinder's Bau becomes Kinder''s Bau.
    ''' </summary>
    Private Shared Function SqlText(value As Object) As String
        Dim text As String = "" & value
        Return text.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Replaces all companies and contacts with the rows of one worksheet. Only rows whose type
    ''' code is 2 or 3 become companies, and each company gets up to two contacts with the function
    ''' Verwalter.
    ''' </summary>
    Public Shared Sub FirmenimportSparkasse(ds As TORTERIODataSource)
        Dim oApp As Object = Nothing
        Try
            Dim result = ""
            Dim SQL As String = ""

            ' The tables are emptied and refilled in one transaction, so a failed import leaves
            ' the earlier companies in place.
            ds.BeginTransaction()
            ' Both tables are cleared before anything is read from Excel, but inside the
            ' transaction, so a missing file or sheet still rolls the deletes back.
            SQL = "delete from t_firmenverwaltung"
            ds.ExcecuteNonQuery(SQL)
            result = result & "Firmen gelöscht" & vbNewLine

            SQL = "delete from T_FIRMENVERWALTUNG_ANSPRECHPARTNER"
            ds.ExcecuteNonQuery(SQL)
            result = result & "Ansprechperson gelöscht" & vbNewLine

            ' The path is fixed. The workbook must exist there or Open throws and the Catch rolls
            ' everything back.
            Dim fileNameComplete As String = "C:\temp\Firmenliste.xlsx"

            Dim oBook As Object, oSheet As Object

            oApp = CreateObject("Excel.Application")
            oApp.Visible = True
            oBook = oApp.Workbooks.Open(fileNameComplete)

            ' The sheet is looked up by name. A workbook without a sheet called Hausverwalter
            ' throws here.
            oSheet = oBook.Worksheets("Hausverwalter")

            Dim i As Integer = 0
            ' UsedRange.Value gives a 1-based two-dimensional array of rows and columns. Row 1
            ' holds the headers, and the loop reads every row after it.
            Dim vArray As Array = oSheet.UsedRange.Value

            ' Excel can be closed at this point because the loop works only on the copied array,
            ' not on the live sheet.
            oApp.Quit()

            ' Declared outside the loop, so when a row's property number finds no match, liegid
            ' keeps the value from the last row that did match, or "" before any match.
            Dim liegid As String = ""

            result = result & "Beginn Import" & vbNewLine
            For x = 2 To vArray.GetUpperBound(0)
                ' Column 2 holds the property number that is looked up in t_liegenschaft.
                SQL = "Select liegid from t_liegenschaft where lfnr='" & SqlText(vArray(x, 2)) & "'"
                Dim dt1 As DataTable = ds.RunQuery(SQL)
                If dt1.Rows.Count > 0 Then
                    liegid = dt1.Rows(0).Item("liegid")
                End If


                ' Column 1 is the row type. An empty cell is Nothing, which compares as zero, so
                ' that row is skipped. Only type 2 also stores the property id.
                If vArray(x, 1) = 3 OrElse vArray(x, 1) = 2 Then

                    Dim insUp As New InsertUpateManager(ds, "t_firmenverwaltung")

                    insUp.AddDataParameter("Gewerk", vArray(x, 29))
                    insUp.AddDataParameter("Firma", vArray(x, 9))
                    insUp.AddDataParameter("PLZ", vArray(x, 13))
                    insUp.AddDataParameter("Ort", vArray(x, 14))
                    insUp.AddDataParameter("Adresse", vArray(x, 11))
                    insUp.AddDataParameter("Tel", vArray(x, 16))
                    insUp.AddDataParameter("Fax", vArray(x, 17))
                    insUp.AddDataParameter("Email", vArray(x, 18))

                    If vArray(x, 1) = 2 Then
                        insUp.AddDataParameter("liegid", liegid)
                    End If

                    insUp.AddDataParameter("chuid", DRARALIOSecurityProvider.CurrentUser.ID)
                    insUp.AddDataParameter("chdat", Now)
                    insUp.PerformInsert()

                    ' The new company's id is taken as the highest autoid in the table. This holds
                    ' only while no other insert into that table happens between PerformInsert and
                    ' this query.
                    Dim maxFirmenID As Integer = FMCommon.GetMaxAutoIDFromTable(ds, "t_firmenverwaltung", "autoid")

                    result = result & "Firma hinzugefügt " & vArray(x, 9) & vbNewLine


                    ' The sheet has two contact blocks of five columns each: name, phone, fax,
                    ' mobile and e-mail in columns 19–23 and in 24–28. A block is imported only
                    ' when its name cell is not empty.
                    If Not vArray(x, 19) Is Nothing Then
                        insUp = New InsertUpateManager(ds, "T_FIRMENVERWALTUNG_ANSPRECHPARTNER")
                        insUp.AddDataParameter("firmenid", maxFirmenID)
                        insUp.AddDataParameter("ansprechperson", vArray(x, 19))
                        insUp.AddDataParameter("Telefon", vArray(x, 20))
                        insUp.AddDataParameter("Mobil", vArray(x, 22))
                        insUp.AddDataParameter("Email", vArray(x, 23))
                        insUp.AddDataParameter("Fax", vArray(x, 21))
                        insUp.AddDataParameter("Funktion", "Verwalter")
                        insUp.PerformInsert()

                        result = result & "Ansprechperson hinzugefügt " & vArray(x, 19) & vbNewLine
                    End If

                    If Not vArray(x, 24) Is Nothing Then
                        insUp = New InsertUpateManager(ds, "T_FIRMENVERWALTUNG_ANSPRECHPARTNER")
                        insUp.AddDataParameter("firmenid", maxFirmenID)
                        insUp.AddDataParameter("ansprechperson", vArray(x, 24))
                        insUp.AddDataParameter("Telefon", vArray(x, 25))
                        insUp.AddDataParameter("Mobil", vArray(x, 27))
                        insUp.AddDataParameter("Email", vArray(x, 28))
                        insUp.AddDataParameter("Fax", vArray(x, 26))
                        insUp.AddDataParameter("Funktion", "Verwalter")
                        insUp.PerformInsert()

                        result = result & "Ansprechperson hinzugefügt " & vArray(x, 24) & vbNewLine
                    End If

                    ' i counts companies only, not contacts, and feeds the total in the log.
                    i = i + 1

                End If


            Next


            result = result & vbNewLine & i & " Firmen hinzugefügt" & vbNewLine

            ' result already holds the delete and start messages, so the window is always shown.
            If result <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(result, 800, 600, "Information Import Firmen")
            End If

            ' The commit runs only after the log window call returns, so the transaction stays
            ' open until then.
            ds.CommitTransaction()
            MsgBox("Import erfolgreich")

        Catch ex As Exception
            ' Any failure, from opening Excel to any insert, undoes the deletes and every insert
            ' made so far.
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Firmenverwaltung), "Fehler beim Import " & vbNewLine & ex.Message, ex)
            If oApp IsNot Nothing Then oApp.Quit()
        End Try
    End Sub

    ''' <summary>
    ''' Adds owner companies from a second workbook without clearing anything first and without a
    ''' transaction. Rows written before an error stay in the database. A company is matched by
    ''' exact name: a new name is inserted with contacts marked Eigentümer, and an existing one gets
    ''' its first contact added or merged.
    ''' </summary>
    Public Shared Sub FirmenimportEigentuemerSparkasse(ds As TORTERIODataSource)
        Dim oApp As Object = Nothing
        Try
            Dim result = ""
            Dim SQL As String = ""

            Dim fileNameComplete As String = "C:\temp\FirmenlisteEigentuemer.xlsx"

            Dim oBook As Object, oSheet As Object

            oApp = CreateObject("Excel.Application")
            oApp.Visible = True
            oBook = oApp.Workbooks.Open(fileNameComplete)

            oSheet = oBook.Worksheets("Hausverwalter")

            Dim i As Integer = 0
            Dim vArray As Array = oSheet.UsedRange.Value

            oApp.Quit()

            Dim liegid As String = ""

            result = result & "Beginn Import" & vbNewLine
            For x = 2 To vArray.GetUpperBound(0)
                SQL = "Select liegid from t_liegenschaft where lfnr='" & SqlText(vArray(x, 2)) & "'"
                Dim dt1 As DataTable = ds.RunQuery(SQL)
                If dt1.Rows.Count > 0 Then
                    liegid = dt1.Rows(0).Item("liegid")
                End If

                ' The same type filter as FirmenimportSparkasse: only codes 2 and 3 are handled,
                ' and only code 2 stores the property id.
                If vArray(x, 1) = 3 OrElse vArray(x, 1) = 2 Then

                    ' The name check covers all companies, whatever their property. A company
                    ' imported earlier from the Hausverwalter sheet is therefore found here and
                    ' not inserted again.
                    SQL = "select * from t_firmenverwaltung where firma='" & SqlText(vArray(x, 9)) & "'"
                    Dim dt As DataTable = ds.RunQuery(SQL)
                    If dt.Rows.Count = 0 Then

                        Dim insUp As New InsertUpateManager(ds, "t_firmenverwaltung")

                        insUp.AddDataParameter("Gewerk", vArray(x, 29))
                        insUp.AddDataParameter("Firma", vArray(x, 9))
                        insUp.AddDataParameter("PLZ", vArray(x, 13))
                        insUp.AddDataParameter("Ort", vArray(x, 14))
                        insUp.AddDataParameter("Adresse", vArray(x, 11))
                        insUp.AddDataParameter("Tel", vArray(x, 16))
                        insUp.AddDataParameter("Fax", vArray(x, 17))
                        insUp.AddDataParameter("Email", vArray(x, 18))

                        If vArray(x, 1) = 2 Then
                            insUp.AddDataParameter("liegid", liegid)
                        End If

                        insUp.AddDataParameter("chuid", DRARALIOSecurityProvider.CurrentUser.ID)
                        insUp.AddDataParameter("chdat", Now)
                        insUp.PerformInsert()

                        ' This relies on the same highest-autoid rule as in FirmenimportSparkasse
                        ' to find the row just inserted.
                        Dim maxFirmenID As Integer = FMCommon.GetMaxAutoIDFromTable(ds, "t_firmenverwaltung", "autoid")

                        result = result & "Firma hinzugefügt " & vArray(x, 9) & vbNewLine


                        If Not vArray(x, 19) Is Nothing Then
                            insUp = New InsertUpateManager(ds, "T_FIRMENVERWALTUNG_ANSPRECHPARTNER")
                            insUp.AddDataParameter("firmenid", maxFirmenID)
                            insUp.AddDataParameter("ansprechperson", vArray(x, 19))
                            insUp.AddDataParameter("Telefon", vArray(x, 20))
                            insUp.AddDataParameter("Mobil", vArray(x, 22))
                            insUp.AddDataParameter("Email", vArray(x, 23))
                            insUp.AddDataParameter("Fax", vArray(x, 21))
                            insUp.AddDataParameter("Funktion", "Eigentümer")
                            insUp.PerformInsert()

                            result = result & "Ansprechperson hinzugefügt " & vArray(x, 19) & vbNewLine
                        End If

                        If Not vArray(x, 24) Is Nothing Then
                            insUp = New InsertUpateManager(ds, "T_FIRMENVERWALTUNG_ANSPRECHPARTNER")
                            insUp.AddDataParameter("firmenid", maxFirmenID)
                            insUp.AddDataParameter("ansprechperson", vArray(x, 24))
                            insUp.AddDataParameter("Telefon", vArray(x, 25))
                            insUp.AddDataParameter("Mobil", vArray(x, 27))
                            insUp.AddDataParameter("Email", vArray(x, 28))
                            insUp.AddDataParameter("Fax", vArray(x, 26))
                            insUp.AddDataParameter("Funktion", "Eigentümer")
                            insUp.PerformInsert()

                            result = result & "Ansprechperson hinzugefügt " & vArray(x, 24) & vbNewLine
                        End If

                        i = i + 1
                    Else
                        ' For an existing company only the first contact block, columns 19–23, is
                        ' looked at. Columns 24–28 are not read in this branch.
                        result = result & "Firma bereits vorhanden (" & vArray(x, 9) & ")" & vbNewLine

                        If Not vArray(x, 19) Is Nothing Then
                            ' The contact counts as present only under this company; the same name
                            ' under another company gets a row of its own here.
                            SQL = "select * from T_FIRMENVERWALTUNG_ANSPRECHPARTNER where ansprechperson='" & SqlText(vArray(x, 19)) & "'"
                            Dim dtp = ds.RunQuery(SQL)

                            ' The company's id is fetched by name. If several companies share the
                            ' name, the helper decides which row is returned.
                            Dim firmenid As Integer = FMFirmen.xxSelectFirma__nicht_benutzen__fuer_imports(ds, vArray(x, 9)).Item("autoID")

                            ' The contacts with this name are filtered in memory to those that
                            ' belong to this company's id.
                            If dtp.Select("firmenid = " & firmenid).Length = 0 Then

                                Dim insUp = New InsertUpateManager(ds, "T_FIRMENVERWALTUNG_ANSPRECHPARTNER")
                                insUp.AddDataParameter("firmenid", firmenid)
                                insUp.AddDataParameter("ansprechperson", vArray(x, 19))
                                insUp.AddDataParameter("Telefon", vArray(x, 20))
                                insUp.AddDataParameter("Mobil", vArray(x, 22))
                                insUp.AddDataParameter("Email", vArray(x, 23))
                                insUp.AddDataParameter("Fax", vArray(x, 21))
                                insUp.AddDataParameter("Funktion", "Eigentümer")
                                insUp.PerformInsert()

                                result = result & "Ansprechperson hinzugefügt " & vArray(x, 19) & vbNewLine
                            Else
                                ' A contact already stored under this company, for example one
                                ' imported as Verwalter, gets the combined function. Every row
                                ' with that name and company id is updated.
                                SQL = "update T_FIRMENVERWALTUNG_ANSPRECHPARTNER" & vbNewLine
                                SQL = SQL & " set funktion='Verwalter/Eigentümer'" & vbNewLine
                                SQL = SQL & "where firmenid = " & firmenid & " and ansprechperson='" & SqlText(vArray(x, 19)) & "'" & vbNewLine
                                ds.ExcecuteNonQuery(SQL)
                                result = result & "Person schon vorhanden. Funktion erweitert" & vbNewLine
                            End If
                        End If
                    End If

                End If


            Next


            ' Only newly inserted companies are counted. Merged contacts appear only as lines in
            ' the log.
            result = result & vbNewLine & i & " Firmen hinzugefügt" & vbNewLine

            If result <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(result, 800, 600, "Information Import Firmen")
            End If

            MsgBox("Import erfolgreich")

        Catch ex As Exception
            LogHandler.ShowError(GetType(Firmenverwaltung), "Fehler beim Import " & vbNewLine & ex.Message, ex)
            If oApp IsNot Nothing Then oApp.Quit()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the person records that are derived from companies and contacts. Earlier generated
    ''' rows are removed first, then each company and each of its contacts becomes a t_fms_person
    ''' row plus a T_telvz_vwMitarbeiterErw row. There is no transaction, so an error partway leaves
    ''' the deletes and the inserts made so far in place.
    ''' </summary>
    Public Shared Sub FirmenToPersonalImport(ds As TORTERIODataSource)
        Try
            Dim result = "Beginn Import" & vbNewLine

            ' The extension rows are deleted first because this subquery finds them through the
            ' person rows. Deleting the persons first would leave these rows with nothing to
            ' match.
            Dim SQL As String = "Delete from T_telvz_vwMitarbeiterErw where id in (select pnr from t_fms_person where perstype=" & perstypeFirmaToPers & " or perstype=" & perstypeAnsprechpersonToPers & ")"
            ds.ExcecuteNonQuery(SQL)

            SQL = "delete from t_fms_person where perstype=" & perstypeFirmaToPers & " or perstype=" & perstypeAnsprechpersonToPers
            ds.ExcecuteNonQuery(SQL)

            result = result & "Perstype " & perstypeFirmaToPers & " und " & perstypeAnsprechpersonToPers & " aus der t_fms_person und T_telvz_vwMitarbeiterErw gelöscht" & vbNewLine

            ' Only the company type is checked. If it exists, the contact type is assumed to exist
            ' too, and neither is inserted.
            SQL = "select * from T_FMS_PERSON_TYP where id=" & perstypeFirmaToPers
            Dim dtTyp As DataTable = ds.RunQuery(SQL)
            If dtTyp.Rows.Count = 0 Then
                SQL = "insert into T_FMS_PERSON_TYP(id,Bezeichnung) values(" & perstypeFirmaToPers & ",'Firma')"
                ds.ExcecuteNonQuery(SQL)

                SQL = "insert into T_FMS_PERSON_TYP(id,Bezeichnung) values(" & perstypeAnsprechpersonToPers & ",'FirmaAnsprechpartner')"
                ds.ExcecuteNonQuery(SQL)

                result = result & "Perstpyen in der T_FMS_PERSON_TYP angelegt" & vbNewLine
            End If


            Dim dt As DataTable = FMFirmen.GetAlleFirmen(ds, False, False)
            For Each row As DataRow In dt.Rows

                ' The generated rows were deleted above, so a match here is either a person of
                ' another type with this ident or a company with the same name added earlier in
                ' this loop. Either way the company and all its contacts are skipped.
                SQL = "select * from t_fms_person where ident='" & SqlText(row.Item("firma")) & "' "
                Dim dtPerson As DataTable = ds.RunQuery(SQL)
                If dtPerson.Rows.Count = 0 Then

                    Dim insert = New InsertUpateManager(ds, "t_fms_person")

                    ' A number is fetched for each insert, so every company and every contact gets
                    ' its own pnr. The same pnr keys the extension row below.
                    Dim PNR As String = FMPerson.GetNextPNR(ds, "8")

                    insert.AddDataParameter("pnr", PNR)
                    insert.AddDataParameter("dvernr", 1)
                    insert.AddDataParameter("ident", row.Item("firma")) 'Indentstring welcher im Template definiert wurde.
                    insert.AddDataParameter("Fnam", row.Item("firma"))
                    insert.AddDataParameter("Vnam", "Firma")
                    insert.AddDataParameter("perstype", perstypeFirmaToPers)
                    insert.AddDataParameter("plz", row.Item("plz"))
                    insert.AddDataParameter("ort", row.Item("ort"))
                    insert.AddDataParameter("str", row.Item("adresse"))

                    insert.PerformInsert()
                    result = result & "Firma hinzugefügt " & row.Item("firma") & vbNewLine

                    'erweiterte Mitarbeiter daten
                    insert = New InsertUpateManager(ds, "T_telvz_vwMitarbeiterErw")

                    insert.AddDataParameter("id", PNR)
                    ' All generated companies and contacts get the same fixed department id.
                    insert.AddDataParameter("AbteilungsID", 999)
                    insert.AddDataParameter("email", row.Item("email"))
                    insert.AddDataParameter("fax", row.Item("fax"))
                    ' The company phone goes into klappe and its mobile number into handy. The
                    ' contact rows below map telefon and mobil the same way.
                    insert.AddDataParameter("klappe", row.Item("tel"))
                    insert.AddDataParameter("handy", row.Item("handy"))

                    insert.PerformInsert()

                    result = result & "Detailinformation zur Firma hinzugefügt " & row.Item("firma") & vbNewLine

                    ' Contacts are added only for companies inserted in this run, because this
                    ' code sits inside the branch for new companies.
                    Dim dtAnPerson As DataTable = FMFirmen.GetAnsprechpartnerByFirmenID(ds, row.Item("autoid"))
                    For Each rowAnPerson As DataRow In dtAnPerson.Rows
                        Dim PNRAnsprechperson As String = FMPerson.GetNextPNR(ds, "8")

                        'Grunddaten der Ansprechperson
                        insert = New InsertUpateManager(ds, "t_fms_person")

                        insert.AddDataParameter("pnr", PNRAnsprechperson)
                        insert.AddDataParameter("dvernr", 1)
                        ' The company name is added to the ident, so two companies with contacts
                        ' of the same name still give distinct idents.
                        insert.AddDataParameter("ident", rowAnPerson.Item("Ansprechperson") & " (Firma: " & row.Item("firma") & ")") 'Indentstring welcher im Template definiert wurde.
                        insert.AddDataParameter("Fnam", rowAnPerson.Item("Ansprechperson"))
                        insert.AddDataParameter("Vnam", "FirmaAnsprechpartner")
                        insert.AddDataParameter("perstype", perstypeAnsprechpersonToPers)

                        insert.PerformInsert()
                        result = result & "Ansprechperson hinzugefügt " & rowAnPerson.Item("Ansprechperson") & vbNewLine

                        'erweiterte Mitarbeiter daten zur Ansprechperson
                        insert = New InsertUpateManager(ds, "T_telvz_vwMitarbeiterErw")

                        insert.AddDataParameter("id", PNRAnsprechperson)
                        insert.AddDataParameter("AbteilungsID", 999)
                        insert.AddDataParameter("email", rowAnPerson.Item("email"))
                        insert.AddDataParameter("fax", rowAnPerson.Item("fax"))
                        insert.AddDataParameter("klappe", rowAnPerson.Item("telefon"))
                        insert.AddDataParameter("handy", rowAnPerson.Item("mobil"))

                        insert.PerformInsert()

                        result = result & "Detailinformation zur Ansprechperson hinzugefügt " & rowAnPerson.Item("Ansprechperson") & vbNewLine
                    Next


                Else
                    result = result & "Firma(Firmenname:" & row.Item("Firma").ToString & ") ist bereits in der Datenbank vorhanden und wird nicht importiert" & vbNewLine
                End If


            Next

            If result <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(result, 800, 600, "Information Import Firmen")
            End If

            MsgBox("Import erfolgreich")

        Catch ex As Exception
            LogHandler.ShowError(GetType(Firmenverwaltung), "Fehler beim Import " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves document links to a company copy that belongs to the document's own property.
    ''' Documents are selected when their linked company has a property id different from the first
    ''' six characters of their rkv_id. The company and its contacts are copied under the document's
    ''' property when no such copy exists, and the document is then pointed at that copy.
    ''' </summary>
    Public Shared Sub FirmenNachziehen(ds As TORTERIODataSource)
        Try


            Dim result = "Beginn Import" & vbNewLine

            Dim SQL As String = ""
            ' The filter on firma.LiegID removes rows where the left join found no company, so
            ' only linked companies take part. For example, rkv_id 123456-01 linked to a company
            ' with LiegID 654321 is selected, while LiegID 123456 is not.
            SQL = SQL & "select ext.*" & vbNewLine
            SQL = SQL & ",firma.Firma as firmenname,firma.LiegID as firmenliegid" & vbNewLine
            SQL = SQL & " from t_doc_ext ext" & vbNewLine
            SQL = SQL & " left join T_FIRMENVERWALTUNG firma on firma.AutoId = ext.FirmenID " & vbNewLine
            SQL = SQL & "where ext.FirmenID is not null " & vbNewLine
            SQL = SQL & "and ext.FirmenID <> -1" & vbNewLine
            SQL = SQL & "and firma.LiegID <> '-2'" & vbNewLine
            SQL = SQL & "and left(ext.rkv_id,6) <> firma.LiegID" & vbNewLine
            Dim dt As DataTable = ds.RunQuery(SQL)

            result = result & "Beginn durchlauf der Dokumente" & vbNewLine

            For Each row As DataRow In dt.Rows


                ' The copy is searched by company name and property. An rkv_id shorter than six
                ' characters makes Substring throw, which ends the whole run in the Catch.
                SQL = "select * from t_firmenverwaltung where firma='" & SqlText(row.Item("firmenname")) & "' and left(liegid,6)='" & row.Item("rkv_id").ToString.Substring(0, 6) & "'"
                Dim dtFirmaAbfrage As DataTable = ds.RunQuery(SQL)

                If dtFirmaAbfrage.Rows.Count = 0 Then
                    result = result & "Firma(" & row.Item("firmenname") & ") gibt es nicht in der neuen Liegenschaft(" & row.Item("rkv_id").ToString.Substring(0, 6) & ")" & vbNewLine

                    ' Copies every listed column of the source company in SQL and swaps only
                    ' LiegID for the document's property prefix.
                    Dim strInsert = ""
                    strInsert = strInsert & "insert into T_FIRMENVERWALTUNG" & vbNewLine
                    strInsert = strInsert & " (Gewerk, Firma, UIDNummer, PLZ, Ort, Adresse, Handy, Tel, Fax, Email, Ansp1, Funktion1, Tel1, Handy1, Email1, Fax1, Ansp2, Funktion2, Tel2, Handy2, Email2, Fax2, Zahlungsbedingungen, Homepage, Bemerkung, geloescht, Kommentar, CHUID, CHDAT, LiegID, Projekt, Firmenbuchnr, AraNr, AnkoNr, tel2Firma, Kundennr)" & vbNewLine
                    strInsert = strInsert & "   select Gewerk, Firma, UIDNummer, PLZ, Ort, Adresse, Handy, Tel, Fax, Email, Ansp1, Funktion1, Tel1, Handy1, Email1, Fax1, Ansp2, Funktion2, Tel2, Handy2, Email2, Fax2, Zahlungsbedingungen, Homepage, Bemerkung, geloescht, Kommentar, CHUID, CHDAT," _
                        & "'" & row.Item("rkv_id").ToString.Substring(0, 6) & "', Projekt, Firmenbuchnr, AraNr, AnkoNr, tel2Firma, Kundennr" & vbNewLine
                    strInsert = strInsert & " from T_FIRMENVERWALTUNG where autoid=" & row.Item("firmenid") & vbNewLine
                    ds.ExcecuteNonQuery(strInsert)
                    result = result & "Firma angelegt" & vbNewLine

                    ' The copy's id is taken as the highest autoid, as in the spreadsheet imports.
                    Dim newFirmenID As Integer = FMCommon.GetMaxAutoIDFromTable(ds, "T_FIRMENVERWALTUNG", "autoid")

                    result = result & "FirmenID " & CStr(newFirmenID)

                    strInsert = ""
                    strInsert = strInsert & "insert into T_FIRMENVERWALTUNG_ANSPRECHPARTNER" & vbNewLine
                    strInsert = strInsert & "   ( FirmenID, Ansprechperson, Funktion, Email, Fax, Telefon, Mobil, Anmerkung, AraNr, AnkoNr, Firmenbuch, inaktiv)" & vbNewLine
                    ' All contacts of the source company are duplicated under the new id, with the
                    ' same function and status fields.
                    strInsert = strInsert & "     SELECT      " & newFirmenID & ",   Ansprechperson, Funktion, Email, Fax, Telefon, Mobil, Anmerkung, AraNr, AnkoNr, Firmenbuch, inaktiv FROM T_FIRMENVERWALTUNG_ANSPRECHPARTNER where firmenid=" & row.Item("firmenid") & vbNewLine
                    ds.ExcecuteNonQuery(strInsert)
                    result = result & "Ansprechpartner kopiert" & vbNewLine

                    ' Only the current document is relinked. A later document with the same
                    ' company and property then finds the copy and takes the ElseIf branch, so the
                    ' company is copied only once per property.
                    strInsert = "update t_doc_ext set firmenID=" & newFirmenID & " where docid=" & row.Item("docid") & vbNewLine
                    ds.ExcecuteNonQuery(strInsert)

                    result = result & "FirmenID upgedatet bei den Dokumenten" & vbNewLine

                ElseIf dtFirmaAbfrage.Rows.Count > 0 Then
                    ' The helper is given the name and the property prefix, so it returns the copy
                    ' in the document's property.
                    Dim FirmaRow As DataRow = FMFirmen.xxSelectFirma__nicht_benutzen__fuer_imports(ds, row.Item("firmenname"), row.Item("rkv_id").ToString.Substring(0, 6))
                    Dim strInsert As String = "update t_doc_ext set firmenID=" & FirmaRow.Item("autoid") & " where docid=" & row.Item("docid") & vbNewLine
                    ds.ExcecuteNonQuery(strInsert)
                    result = result & "FirmenID upgedatet bei den Dokumenten" & vbNewLine
                End If



            Next

            If result <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(result, 800, 600, "Information Import Firmen")
            End If

            MsgBox("Import erfolgreich")

        Catch ex As Exception
            LogHandler.ShowError(GetType(Firmenverwaltung), "Fehler beim Import " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates existing companies from another workbook, keyed by the autoid in column 1. The
    ''' fields written are register number, customer number, the supervisor's pnr looked up by short
    ''' name, and an active flag. Rows with an empty first column are skipped. There is no
    ''' transaction, so rows updated before an error stay changed.
    ''' </summary>
    Public Shared Sub FirmenUpdateSparkasse(ds As TORTERIODataSource)
        Dim oApp As Object = Nothing
        Try
            Dim result = ""

            Dim fileNameComplete As String = "M:\CAFM\Downloads\Muster\01 Firmenliste_20160914_Kunden.xlsx"
            Dim oBook As Object, oSheet As Object
            oApp = CreateObject("Excel.Application")
            oApp.Visible = True
            oBook = oApp.Workbooks.Open(fileNameComplete)
            oSheet = oBook.Worksheets("Firmendaten CAFM")

            Dim count As Integer = 0
            Dim countBetreuerNichtGefunden As Integer = 0
            Dim vArray As Array = oSheet.UsedRange.Value
            oApp.Quit()

            For x = 2 To vArray.GetUpperBound(0)
                If Not vArray(x, 1) Is Nothing Then

                    ' A non-numeric id makes CInt throw and ends the whole run, leaving earlier
                    ' rows updated.
                    Dim firmaID = CInt(vArray(x, 1))
                    ' Columns 33–36 hold register number, customer number, supervisor short name
                    ' and the active flag. Empty cells become Nothing strings.
                    Dim firmenbuchNr As String = vArray(x, 33)
                    Dim kundennr As String = vArray(x, 34)
                    Dim betreuerkurzname As String = vArray(x, 35)
                    Dim aktivebeziehung As String = vArray(x, 36)


                    Dim binsupd As New InsertUpateManager(ds, "t_firmenverwaltung")

                    binsupd.AddDataParameter("firmenbuchnr", firmenbuchNr)
                    binsupd.AddDataParameter("kundennr", kundennr)

                    ' In VB a Nothing string equals String.Empty, so an empty short-name cell goes
                    ' to the no-supervisor branch. No person lookup is made for it.
                    If Not betreuerkurzname = String.Empty Then

                        Dim SQL = "select pnr from t_fms_person where knam='" & SqlText(betreuerkurzname) & "'"

                        Dim dtP As DataTable = ds.RunQuery(SQL)

                        If dtP.Rows.Count > 0 Then
                            ' The supervisor is stored as the first matching pnr followed by a
                            ' semicolon. If the short name matches nothing, the betreuer column is
                            ' left out of the update and keeps its old value.
                            binsupd.AddDataParameter("betreuer", dtP.Rows(0).Item("PNR") & ";")
                        Else
                            result = result & "Betreuer wurde nicht gefunden " & betreuerkurzname & vbNewLine
                            countBetreuerNichtGefunden = countBetreuerNichtGefunden + 1
                        End If
                    Else
                        result = result & "Firma hat keinen Betreuer: " & vArray(x, 3) & vbNewLine
                    End If


                    ' Only the exact upper-case values JA and NEIN set the flag. Any other text
                    ' leaves aktivebeziehung unchanged.
                    If aktivebeziehung = "JA" Then
                        binsupd.AddDataParameter("aktivebeziehung", 1)
                    ElseIf aktivebeziehung = "NEIN" Then
                        binsupd.AddDataParameter("aktivebeziehung", 0)
                    End If

                    binsupd.AddWhereParameter("autoid", firmaID)
                    binsupd.PerformUpdate()

                    ' The count rises after every update call that does not throw, whether or not
                    ' a row with that autoid exists.
                    count = count + 1

                End If
            Next




            result = result & count & " Firma geändert" & vbNewLine
            ' Rows whose short name matched no person; rows with no short name at all are not
            ' counted.
            result = result & countBetreuerNichtGefunden & " wurde kein Kurzname gefunden" & vbNewLine

            If result <> String.Empty Then
                TORTERIO.BLL.FMCommon.ShowMeldungsFenster(result, 800, 600, "Information Import Firmen")
            End If

            MsgBox("durch")

        Catch ex As Exception
            LogHandler.ShowError(GetType(Personalmanagement), "Fehler beim Import der Daten " & vbNewLine & ex.Message, ex)
            If oApp IsNot Nothing Then oApp.Quit()
        End Try
    End Sub

End Class
