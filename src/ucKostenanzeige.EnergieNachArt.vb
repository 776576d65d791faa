Imports TORTERIO

Partial Public Class ucKostenanzeige
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Lagert die loadchartKalkJahr-methode aus und implementiert diese für die
    ''' neue Spalte für Energieart
    ''' </summary>
    ''' <param name="dt">datatable, welches zuvor abgefragt wird --> siehe SQLAbfrageKosten</param>
    ''' <param name="showSummenZeile">bool value die darüber Entscheidet ob die Summenzeile angezeigt werden soll</param>
    Private Sub LoadchartEnergieNachArt(ByVal dt As DataTable, ByVal showSummenZeile As Boolean)
        Try
            ' Last row index. With an empty table this is -1 or less, so the loop adds no points.
            Dim count As Integer = dt.Rows.Count - 1
            ' When showSummenZeile is True, the last row is left out of the pie.
            If showSummenZeile Then
                count -= 1
            End If
            ' Clearing first lets a reload add the "Energie" series again without a duplicate
            ' name.
            ChartEnergieArt.Series.Clear()
            ChartEnergieArt.Titles.Clear()
            ChartEnergieArt.Series.Add("Energie")
            ChartEnergieArt.Series("Energie").ChartType = DataVisualization.Charting.SeriesChartType.Pie
            ChartEnergieArt.Series("Energie").IsValueShownAsLabel = False
            For i As Integer = 0 To count
                Dim row As DataRow = dt.Rows(i)
                ChartEnergieArt.Series("Energie").Points.Add(row("sumkosten"))
                ChartEnergieArt.Series("Energie").Points(i).LegendText = row("en_art")
            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(ucKostenanzeige), "Fehler beim befüllen des Chart " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
End Class
