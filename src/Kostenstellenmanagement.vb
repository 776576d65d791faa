' Builds cost-centre data in two ways. One routine reads two lookup tables and a list of code
' pairs from an Excel workbook through late-bound COM. It then empties t_kosten and inserts one
' row for each pair found in both lookups. The other routine takes component-to-room assignments
' and looks up each room's cost shares. It writes the cost centre with the largest share into
' components that have none. Both build a text log, show it in an FInfoLog window and report
' exceptions through LogHandler.ShowError.
Imports System.Drawing.Text
Imports Microsoft.VisualBasic.FileIO
Public Class Kostenstellenmanagement

    Public Shared Sub KostenstellenLormetia(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        ' Declared outside the Try so the Catch can quit the Excel instance it started if a later
        ' step fails.
        Dim oExcel As Object = Nothing
        Try
            Dim filename1 As String = "D:\Firma\Lormetia\Kostenstellen.xlsx"
            oExcel = CreateObject("Excel.Application")
            oExcel.Visible = True


            Dim oBook As Object = oExcel.Workbooks.Open(filename1)
            Dim oSheet As Object = oBook.Worksheets("Alle")

            ' UsedRange.Value gives a 1-based two-dimensional array, so (i, 1) is row i of column
            ' A, and row 1 is skipped as a header.
            Dim holemappe As Array = oBook.Worksheets("ansatz").UsedRange.Value

            Dim mapping As New Dictionary(Of String, String)
            ' Dictionary.Add throws on a duplicate or empty key cell, which aborts the whole run
            ' through the Catch.
            For i = 2 To 87
                mapping.Add(holemappe(i, 1), holemappe(i, 2))
            Next
            Dim mapping2 As New Dictionary(Of String, String)
            For i = 2 To 17
                mapping2.Add(holemappe(i, 5), holemappe(i, 6))
            Next

            Dim log As String = ""
            Dim bestandteile As Array = oSheet.UsedRange.Value

            Dim sqlString As String
            sqlString = "delete from t_kosten"
            ' Existing rows are deleted before any insert, so each run rebuilds the table from the
            ' sheet alone.
            ds.ExcecuteNonQuery(sqlString)
            For i = 2 To bestandteile.GetUpperBound(0)
                Dim f1 As String = bestandteile(i, 2)
                Dim f2 As String = bestandteile(i, 3)
                ' A pair whose code is missing from either lookup is skipped and not logged.
                If mapping.ContainsKey(f1) AndAlso mapping2.ContainsKey(f2) Then
                    log += Right("0000" + f1, 4) + ";" + f2 + ";" + mapping(f1) + ";" + mapping2(f2) + vbCrLf

                    Dim manager As New TORTERIO.BLL.InsertUpateManager(ds, "T_kosten")

                    ' The ID is the first code followed by the second code padded to four digits,
                    ' so "12" and "5" give "120005". Right keeps only the last four characters, so
                    ' "12345" becomes "2345".
                    manager.AddDataParameter("ID", f1 + Right("0000" + f2, 4))
                    manager.AddDataParameter("ugroup", "")
                    manager.AddDataParameter("ogroup", "Lormetia")
                    manager.AddDataParameter("name", mapping(f1) + ";" + mapping2(f2))
                    manager.AddDataParameter("verwantwortliche", "")
                    manager.AddDataParameter("beschreibung", mapping(f1) + ";" + mapping2(f2))
                    manager.AddDataParameter("bereich", mapping(f1))
                    manager.AddDataParameter("gültigab", "1900-01-01 23:00:00.000")
                    manager.AddDataParameter("gültigbis", "2099-12-30 23:00:00.000")

                    manager.PerformInsert()

                End If

            Next
            Dim f As New FInfoLog
            f.TextBox1.Text = log
            f.Show()
            MsgBox("Auslesen erfolgreich")
            oExcel.quit()

            oExcel = Nothing

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Kostenstellenmanagement), " " + vbCrLf + ex.Message, ex)
            If oExcel IsNot Nothing Then oExcel.quit()
        End Try
    End Sub



    Public Shared Sub KostenstellenDruckerTORRETEC(ds As TORTERIO.XMLStructure.TORTERIODataSource)

        Try

            Dim log As String = ""
            Dim strSQL As String

            strSQL = "select asign.*" + vbCrLf
            strSQL += "From ISH_DOX.PIDX_ASSIGNS asign" + vbCrLf
            ' Only assignments whose id1 matches Komponenten-…-… are processed. id1 is the
            ' component key and id2 is the room.
            strSQL += "where asign.id1 Like '%Komponenten-%-%'" + vbCrLf

            Dim ergebnis As DataTable = ds.RunQuery(strSQL)

            log += "Anzahl der Komponenten " + CStr(ergebnis.Rows.Count) + vbCrLf
            For Each Row As DataRow In ergebnis.Rows


                Dim strsql2 As String = "select * from T_FM_BELEGKOSTEN where RKV_ID = '" & SqlText(Row.Item("id2")) & "'" & vbCrLf
                ' The descending PROZENT order puts the highest share in row 0, and that row is
                ' used when a room has several cost centres.
                strsql2 += "order by PROZENT desc"

                Dim ergebnis2 As DataTable = ds.RunQuery(strsql2)
                If ergebnis2.Rows.Count > 1 Then
                    log &= "zum Raum " & Row.Item("id2") & " gibt es mehrere Kostenstellen (" & ergebnis2.Rows.Count & ")" & vbCrLf

                End If
                If ergebnis2.Rows.Count = 0 Then
                    log &= "zum Raum " & Row.Item("id2") & " gibt es keine kostenstellenzuweisung" & vbCrLf

                Else

                    Dim strSQLUpdate As String = " update ISH_DOX.OT_IT_Komponente " + vbCrLf
                    strSQLUpdate &= "set kom_kostenstelle='" & SqlText(ergebnis2.Rows(0).Item("kosten_id")) & "'" & vbCrLf
                    ' The null check keeps any cost centre already set, so a rerun only fills
                    ' gaps.
                    strSQLUpdate &= " where hid='" & SqlText(Row.Item("id1")) & "' and kom_kostenstelle is null"
                    ds.ExcecuteNonQuery(strSQLUpdate)
                    log &= "Update von Komponente " & Row.Item("id1") & " im Raum " & Row.Item("id2") & " mit der Kostenstelle " & ergebnis2.Rows(0).Item("kosten_id") & vbCrLf


                End If


            Next


            Dim f As New FInfoLog
            f.TextBox1.Text = log
            f.Show()
            MsgBox("durch")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Kostenstellenmanagement), " " + vbCrLf + ex.Message, ex)
        End Try


    End Sub

    Private Shared Function SqlText(value As Object) As String
        ' Appending "" turns Nothing or DBNull into an empty string before quotes are doubled, so
        ' a'b becomes a''b inside a SQL literal.
        Return CStr(value & "").Replace("'", "''")
    End Function
End Class
