Imports TORTERIO.XMLStructure

Public Class Umweltmanagement

    ''' <summary>
    ''' Behandlung der Verantwortlichen und Bearbeiter welche sich zuvor im Rechtsregister 2018 
    ''' befanden da diese sie teilweise keinen Zugriff auf Personeninformationen mehr haben.
    ''' </summary>
    ''' <param name="ds">Datenquelle</param>
    Public Shared Sub UpdateUmweltdatenDRARALIO(ByVal ds As TORTERIODataSource)
        Try

            ' Nothing is changed unless the user answers Yes.
            If MsgBox("Es werden vom Rechtsregister 2018 die virtuellen personen entfernt(aus den katalogen).", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim sql As String = "select * from t_fms_person where perstype = 11500"
                Dim dt As DataTable = ds.RunQuery(sql)
                ' Each person needs two updates. An exception stops the remaining persons, while
                ' updates already run stay applied.
                For Each dataRow As DataRow In dt.Rows


                    'hier werden jene zulasten welche das rechtsregister2018 hatten aber ihren zugriff verloren haben aus katalogeinträgen entfernt
                    Dim updateQuery As String = "update t_umw_items" & vbNewLine
                    ' Removes the entry "pnr;", so entries are expected to end with a semicolon. A
                    ' leading ";" is added for the match and cut off again, so only a whole entry
                    ' is removed, not the end of a longer number. Quotes in pnr are doubled for the
                    ' SQL literal.
                    updateQuery &= "set verantwortung = substring(replace(';' + verantwortung,';" & Replace(dataRow("pnr").ToString(), "'", "''") & ";',';'), 2, len(verantwortung))" & vbNewLine
                    updateQuery &= " where catalogidref='1593' and BerID = 230" & vbNewLine
                    ds.ExcecuteNonQuery(updateQuery)

                    updateQuery = "update t_umw_items" & vbNewLine
                    updateQuery &= "set Bearbeiter = substring(replace(';' + Bearbeiter,';" & Replace(dataRow("pnr").ToString(), "'", "''") & ";',';'), 2, len(Bearbeiter))" & vbNewLine
                    updateQuery &= "where catalogidref='1593' and BerID = 230" & vbNewLine
                    ds.ExcecuteNonQuery(updateQuery)


                Next
                MsgBox("durch")

            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(Umweltmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
End Class
