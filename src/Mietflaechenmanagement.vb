' Fills in missing area links on tenant price assignments, and imports areas and tenants from a
' spreadsheet. The matching routine reads type 1 assignments whose areal_id is null and looks up
' the type 2 assignments of the same price. Only when there is exactly one such row, and no type 1
' row with that area already exists, does it copy that row's id1 into areal_id. It collects a
' report with counters for the progress form. The import copies a worksheet into an array, closes
' Excel and, for each record row, inserts an area, a tenant and a link row between them.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Public Class Mietflaechenmanagement
    Public Shared Sub MieterZuw(ds As TORTERIODataSource)
        Try
            Dim ausgabetext As String
            ' idx_1 counts updates, idx_keine prices with no type 2 row, and idx_mehrfach prices
            ' with several; a single match whose target row already exists is reported but not
            ' counted.
            Dim idx_keine As Integer
            Dim idx_mehrfach As Integer
            Dim idx_1 As Integer
            Dim sqlMieter As String


            ausgabetext = ""
            idx_1 = 0
            idx_keine = 0
            idx_mehrfach = 0

            sqlMieter = ""
            sqlMieter &= "select *" & vbCrLf
            sqlMieter &= " from T_MIET_PREIS_ZUW mzuw" & vbCrLf
            sqlMieter &= "left join T_MIET_MIETER miet on mzuw.id1 = miet.MIETER_ID" & vbCrLf
            sqlMieter &= " where mzuw.TYP=1" & vbCrLf
            sqlMieter &= "and areal_id is null" & vbCrLf

            ' The left join keeps assignments whose tenant row is missing; their name values are
            ' then null.
            Dim dt_MieterMitArealNull = ds.RunQuery(sqlMieter)
            Dim Progressform As New TORTERIO.BLL.FProgressform(0, dt_MieterMitArealNull.Rows.Count)
            Progressform.Show()

            For Each row_preis As DataRow In dt_MieterMitArealNull.Rows

                Dim sql As String
                sql = "select zuw.*,preise.NAME from T_MIET_PREIS_ZUW zuw" & vbCrLf
                sql &= "left join T_MIET_PREISE preise on preise.preis_id = zuw.preis_id" & vbCrLf
                ' The price id is concatenated straight into the SQL text.
                sql &= " where zuw.typ=2 and  zuw.preis_id=" & row_preis("preis_id") & vbCrLf
                Dim dt_preis As DataTable = ds.RunQuery(sql)
                If dt_preis.Rows.Count = 1 Then
                    ausgabetext &= "Mietername: " & row_preis("name") & " Preis_id: " & row_preis("preis_id") & " ist nur einmal vorhanden  / preisname: " & dt_preis.Rows(0)("name") & vbCrLf



                    ' Checks for an existing type 1 row that already carries the target area.
                    ' Example: price 7, tenant 3 and a single type 2 row with id1 12 give typ=1,
                    ' preis_id=7, id1=3, areal_id=12.
                    Dim sqlZuw = "select * from t_miet_preis_zuw where typ=1 and preis_id=" & row_preis("preis_id") & " and id1=" & row_preis("id1") & " and areal_id=" & dt_preis.Rows(0)("id1")


                    Dim dt_zuw As DataTable

                    dt_zuw = ds.RunQuery(sqlZuw)

                    If dt_zuw.Rows.Count = 0 Then
                        ' The where clause filters on typ, preis_id and id1 only, so every type 1
                        ' row of that price and tenant receives the area.
                        Dim upi As New BLL.InsertUpateManager(ds, "t_miet_preis_zuw")
                        upi.AddDataParameter("areal_id", dt_preis.Rows(0)("id1"))
                        upi.AddWhereParameter("typ", 1)
                        upi.AddWhereParameter("preis_id", row_preis("preis_id"))
                        upi.AddWhereParameter("id1", row_preis("id1"))
                        upi.PerformUpdate()
                        idx_1 += 1
                    Else
                        ausgabetext &= "Mietername: " & row_preis("name") & " Preis_id: " & row_preis("preis_id") & " preisname: " & dt_preis.Rows(0)("name") & " Areal_id: " & dt_preis.Rows(0)("id1") & vbCrLf
                    End If
                ElseIf dt_preis.Rows.Count = 0 Then
                    ausgabetext &= "Mietername: " & row_preis("name") & " zu dem preis gibt es kein areal " & vbCrLf
                    idx_keine += 1
                ElseIf dt_preis.Rows.Count > 1 Then
                    ' The first row's name stands for all the matches in the report.
                    ausgabetext &= "Mietername: " & row_preis("name") & " mehrfache zuweisungen kein update möglich / preisname: " & dt_preis.Rows(0)("name") & vbCrLf
                    idx_mehrfach += 1
                End If
                ' Advances once per source row, matching the maximum set when the form was
                ' created.
                Progressform.ProgressValue += 1
            Next
            ausgabetext &= vbCrLf & "idx_1 :" & idx_1 & vbCrLf
            ausgabetext &= "idx_keine :" & idx_keine & vbCrLf
            ausgabetext &= "idx_mehrfach :" & idx_mehrfach & vbCrLf
            ' The counters are appended after the per-row lines, and the whole report is shown on
            ' the progress form.
            Progressform.AusgabeText = ausgabetext
            MsgBox("Abgleich erfolgreich", vbInformation)
        Catch ex As Exception
            ' An exception stops the loop, but updates already performed remain in the database.
            LogHandler.ShowError(GetType(Mietflaechenmanagement), "Fehler beim Abgleich der Zuweisungen(Mieter,Areal) " & vbCrLf & ex.Message, ex)
        End Try
    End Sub
    Public Shared Sub MieterImportMagMeldatia(ds As TORTERIODataSource)
        ' Declared outside Try so that the Catch block can still quit Excel.
        Dim xlapp
        Try
            Dim tempfile As String

            Dim xlsheet
            tempfile = "D:\Firma\Mag Meldatia\Mietflächenmanagement\Liegenschaften-Liste-SIG-Mieter-import.xls"

            xlapp = CreateObject("Excel.Application")

            xlapp.Visible = True
            xlapp.Workbooks.Open(tempfile)
            xlapp.Workbooks(1)

            xlsheet = xlapp.Worksheets(1)

            xlsheet.Range("A1")

            Dim data_array As System.Array

            ' UsedRange.Value yields a two-dimensional array starting at index 1 for a multi-cell
            ' range; rows and cols are counted from its bounds.
            data_array = xlsheet.UsedRange.Value

            Dim rows As Integer
            Dim cols As Integer
            rows = UBound(data_array, 1) - LBound(data_array, 1) + 1
            cols = UBound(data_array, 2) - LBound(data_array, 2) + 1


            ' Excel is closed as soon as the data is in the array, and all later reads use the
            ' array.
            xlapp.Quit()
            Dim rkv_KZ As String
            Dim rkv_BNR As String


            rkv_KZ = ""
            rkv_BNR = ""
            Dim lngZeile As Integer

            ' Row 1 is skipped as a header.
            For lngZeile = 2 To rows

                Dim ar_idx As Integer = -1

                ' A value in column 2 starts a group. It is padded to six digits (42 becomes
                ' 000042), the next row's last character in column 3 gives the number (5 becomes
                ' 005), and the record is read two rows further down. Raising lngZeile moves the
                ' For loop forward. Rows without a value in column 2 reuse the last key.
                If CStr(data_array(lngZeile, 2)) <> "" Then

                    rkv_KZ = Right("000000" & data_array(lngZeile, 2), 6)
                    lngZeile += 1
                    rkv_BNR = "00" & Right(data_array(lngZeile, 3), 1)
                    lngZeile += 1


                End If


                Dim insi = New BLL.InsertUpateManager(ds, "t_miet_areal")
                ' Forms keys such as 000042-005.
                insi.AddDataParameter("rkv_id", rkv_KZ & "-" & rkv_BNR)
                insi.AddDataParameter("Name", data_array(lngZeile, 6))
                insi.AddDataParameter("DESC", data_array(lngZeile, 7))
                insi.AddDataParameter("Miet_typ", 1)
                insi.AddDataParameter("date_from", "20000101000000")
                insi.AddDataParameter("Date_to", "21000101000000")
                insi.AddDataParameter("Bemerkung", data_array(lngZeile, 8))
                insi.AddDataParameter("ref_areal_id", "0")
                insi.AddDataParameter("state", "0")
                insi.AddDataParameter("crdat", Now)
                insi.AddDataParameter("cruid", 509)
                insi.AddDataParameter("chdat", Now)
                insi.AddDataParameter("chuid", 509)
                insi.PerformInsert()
                ' The new area's id is read as the table's highest areal_id after the insert.
                ar_idx = BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_Miet_areal", "areal_id")

                insi = New BLL.InsertUpateManager(ds, "T_miet_Mieter")
                insi.AddDataParameter("name", data_array(lngZeile, 9))
                insi.PerformInsert()
                Dim mr_idx As Integer
                ' The tenant id is obtained the same way, right after its insert.
                mr_idx = BLL.FMCommon.GetMaxAutoIDFromTable(ds, "t_miet_mieter", "mieter_id")

                ' Links the area and the tenant just created.
                insi = New BLL.InsertUpateManager(ds, "T_MIET_MIETER_ZUW")
                insi.AddDataParameter("Areal_id", ar_idx)
                insi.AddDataParameter("mieter_id", mr_idx)
                insi.AddDataParameter("date_from", "20160101000000")
                insi.AddDataParameter("date_to", "20990101000000")
                insi.AddDataParameter("cruid", 509)
                insi.AddDataParameter("crdat", Now)
                insi.AddDataParameter("chdat", Now)
                insi.AddDataParameter("chuid", 509)
                insi.PerformInsert()


            Next
            xlapp.Quit()
            MsgBox("Import erfolgreich")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Mietflaechenmanagement), "Fehler beim Import der Areale und Mieter " & vbCrLf & ex.Message, ex)
            ' Quits Excel only if it was started before the failure.
            If xlapp IsNot Nothing Then
                xlapp.Quit()
            End If
        End Try
    End Sub
End Class
