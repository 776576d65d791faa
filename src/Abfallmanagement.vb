' Adds one summary entry to T_ABM_EINZELEINGABE for every rkv_id of T_ABM_BereichLiegZuw and each
' distinct year that rkv_id has in t_abm_zuw. Each entry takes the row's beauftragter plus
' abgeschlossen and zurkvid from t_abm_zuw, and a text line per insert is shown in a log dialog.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL 'Serverlogik
Public Class Abfallmanagement

    Public Shared Sub AbfallbeauftragterImport(ByVal ds As TORTERIODataSource)

        Try
            Dim log As String = ""
            Dim abfragebeauftragter As String = "select * from T_ABM_BereichLiegZuw order by rkv_id"
            Dim tabbeauftragt As DataTable = ds.RunQuery(abfragebeauftragter)
            For Each row As DataRow In tabbeauftragt.Rows
                ' Doubling apostrophes keeps an rkv_id containing a quote inside the SQL string
                ' literal.
                Dim abfragezeitraum As String = "select distinct jahr from t_abm_zuw where rkv_id='" & row("rkv_id").ToString().Replace("'", "''") & "' order by jahr"
                Dim tabjahr As DataTable = ds.RunQuery(abfragezeitraum)
                For Each row2 As DataRow In tabjahr.Rows

                    Dim iue As New InsertUpateManager(ds, "T_ABM_EINZELEINGABE")
                    iue.AddDataParameter("rkv_id", row("rkv_id"))
                    iue.AddDataParameter("jahr", row2("jahr"))
                    iue.AddDataParameter("beauftragter", row("beauftragter"))
                    iue.AddDataParameter("NameEinzelEingabe", "Summeneingabe")
                    iue.AddDataParameter("Unterscheidung", "Summe")
                    Dim abfragezuw As String = "select * from t_abm_zuw where rkv_id='" & row("rkv_id").ToString().Replace("'", "''") & "' and jahr='" & row2("jahr").ToString().Replace("'", "''") & "'"
                    Dim tabzuw As DataTable = ds.RunQuery(abfragezuw)
                    ' Rows(0) relies on the year having been read from this same table for this
                    ' rkv_id. If several rows match, only the first row's values are used.
                    iue.AddDataParameter("Abgeschlossen", tabzuw.Rows(0)("abgeschlossen"))
                    iue.AddDataParameter("zurkvid", tabzuw.Rows(0)("zurkvid"))

                    iue.PerformInsert()
                    log = log & "RKV_ID " & row("rkv_id").ToString & " Jahr: " & row2("jahr") & " Beauftragter: " & row("beauftragter") & " Abgeschlossen: " & tabzuw.Rows(0)("abgeschlossen").ToString & " ZURKVID: " & tabzuw.Rows(0)("zurkvid").ToString & vbCrLf
                Next
            Next
            Dim logdlg As New FInfoLog
            logdlg.TextBox1.Text = log
            logdlg.Show()

            ' This is reached only when every insert ran without an exception.
            MsgBox("Update erfolgreich")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Abfallmanagement), " " & vbNewLine & ex.Message, ex)
        End Try

    End Sub
End Class
