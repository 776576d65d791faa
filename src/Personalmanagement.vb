' Four shared import routines that each write person records to t_fms_person through the given
' TORTERIODataSource. One routine exports existing exit dates as update statements to the
' clipboard. The other three open a workbook through Excel automation and read its whole used
' range into an array. They then close Excel and work row by row, skipping the header row. Each of
' these three collects messages and counters into one text, shows it in a message window, and
' sends any exception to LogHandler.ShowError so that an error ends the run at that point.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL.FMCommon

Public Class Personalmanagement

    Public Shared Sub PesZalsavex(ds As TORTERIODataSource)
        Try
            ' Each row with an exit date becomes one update statement keyed by pnr and dvernr, so
            ' running the copied text restores ausdat for exactly those rows.
            Dim sql As String = "select * from t_fms_person where ausdat is not null"
            Dim dt As DataTable = ds.RunQuery(sql)

            Dim txt As String = ""

            For Each dr As DataRow In dt.Rows
                txt &= "update t_fms_person set ausdat='" & dr("ausdat") & "' where pnr='" & dr("pnr") & "' and dvernr='" & dr("dvernr") & "'" & vbNewLine
            Next

            ' Nothing is written to the database here. The result only goes to the clipboard, and
            ' the "durch" box signals that it is ready to paste.
            Clipboard.SetText(txt)
            MsgBox("durch")

        Catch ex As Exception
            LogHandler.ShowError(GetType(Personalmanagement), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Public Shared Sub PersRenreDex(ds As TORTERIODataSource)
        Try

            Dim meldung As String = ""

            Dim fileName As String = "D:\Firma\RenreDex\Personalmanagement\Persdaten.xlsx"

            Dim objApp As Object = CreateObject("Excel.Application")
            objApp.Visible = True

            Dim oBooks As Object = objApp.Workbooks
            Dim oBook As Object = oBooks.Open(fileName)
            Dim oSheet As Object = oBook.Worksheets("Tabelle1")


            Dim iSuccess As Integer = 0
            Dim iError As Integer = 0
            Dim iNochPerson As Integer = 0
            Dim iPnrZuLang As Integer = 0

            ' UsedRange.Value gives a 1-based two-dimensional array indexed (row, column). It is
            ' read before Quit, so the loops below never touch Excel again.
            Dim curVals As System.Array = oSheet.UsedRange.Value

            objApp.Quit()

            Dim dic As New Dictionary(Of String, Integer)

            ' Row 1 holds the column codes, and each known code is mapped to its column number. A
            ' code that appears twice makes Add throw. A missing code makes a later dic lookup
            ' throw. Either one ends the whole import in the Catch.
            For i As Integer = 1 To curVals.GetUpperBound(1)
                If curVals(1, i) = "EN" Then
                    dic.Add("PNR", i)
                ElseIf curVals(1, i) = "GN" Then
                    dic.Add("Vorname", i)
                ElseIf curVals(1, i) = "AOU" Then
                    dic.Add("OE", i)
                ElseIf curVals(1, i) = "SN" Then
                    dic.Add("Nachname", i)
                ElseIf curVals(1, i) = "TIT" Then
                    dic.Add("Titel", i)
                ElseIf curVals(1, i) = "TN" Then
                    dic.Add("Telnr", i)
                ElseIf curVals(1, i) = "RMB" Then
                    dic.Add("Email", i)
                ElseIf curVals(1, i) = "FMTXT" Then
                    dic.Add("Dort", i)
                ElseIf curVals(1, i) = "QFNOU" Then
                    dic.Add("OE_Lang", i)
                ElseIf curVals(1, i) = "ZiNr" Then
                    dic.Add("Zimmernr", i)
                End If
            Next

            For i As Integer = 2 To curVals.GetUpperBound(0)

                Dim pnr As String = curVals(i, dic("PNR"))

                ' An empty cell comes back as Nothing, which VB compares equal to String.Empty, so
                ' blank PNR cells land in the Else branch and count as persons without a PNR.
                If curVals(i, dic("PNR")) <> String.Empty Then

                    ' Numbers starting with "8" or "N" are rejected. Any other number keeps only
                    ' its last 7 characters, so "001234567" is saved as "1234567".
                    If pnr(0) = "8" OrElse pnr(0) = "N" Then
                        meldung &= "Datensatz wurde nicht übernommen weil die PNR zu lange ist (" & pnr & ")" & vbNewLine
                        iPnrZuLang += 1
                    Else
                        pnr = Right(curVals(i, dic("PNR")), 7)

                        ' The shared meldung text and both counters go into SaveUpdateFMSPerson
                        ' along with the row's cells. The summary below reports whatever they hold
                        ' after all rows.
                        BLL.FMPerson.SaveUpdateFMSPerson(ds, pnr, curVals(i, dic("Vorname")), curVals(i, dic("Nachname")), curVals(i, dic("Titel")), curVals(i, dic("Titel")), curVals(i, dic("Dort")), curVals(i, dic("OE")), curVals(i, dic("OE_Lang")), curVals(i, dic("Zimmernr")), curVals(i, dic("Telnr")), curVals(i, dic("Email")), meldung, iSuccess, iError)
                    End If
                Else
                    meldung = meldung & "Person hat keine PNR(" & curVals(i, dic("Vorname")) & " " & curVals(i, dic("Nachname")) & ")" & vbNewLine
                    iNochPerson += 1
                End If

            Next


            meldung &= vbNewLine & iSuccess & " Personen hinzugefügt" & vbNewLine
            meldung &= iError & " Personen geändert" & vbNewLine
            meldung &= iNochPerson & " Personen haben keine PNR eingetragen" & vbNewLine
            meldung &= iPnrZuLang & " Personen wurden nicht übernommen weil die PNR zu Lange ist" & vbNewLine

            ' The summary lines above are always appended, so this test is always true and the
            ' window appears on every run that reaches it.
            If meldung <> String.Empty Then
                ShowMeldungsFenster(meldung, 800, 600, "Information Import Personen")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Personalmanagement), "Fehler beim Import der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Public Shared Sub PersdatenOBSARIA(ds As TORTERIODataSource)
        Try

            Dim meldung As String = ""

            Dim fileName As String = "C:\temp\2016_Sitzplanung_20160804.xlsx"

            Dim objApp As Object = CreateObject("Excel.Application")
            objApp.Visible = True

            Dim oBooks As Object = objApp.Workbooks
            Dim oBook As Object = oBooks.Open(fileName)
            Dim oSheet As Object = oBook.Worksheets("Tabelle1")

            Dim iSuccess As Integer = 0
            Dim iError As Integer = 0
            Dim iNochPerson As Integer = 0

            Dim curValsa As System.Array = oSheet.UsedRange.Value

            objApp.Quit()

            Dim doppelte As String = ""

            ' Column 1 is the external number, column 3 the location, column 4 the name, column 11
            ' the exit date and column 12 the entry date.
            For i As Integer = 2 To curValsa.GetUpperBound(0)

                If curValsa(i, 1) IsNot Nothing Then
                    ' One cell may list several persons separated by in-cell line breaks (LF). The
                    ' i-th line of each column belongs to the i-th person. Column 4 must have at
                    ' least as many lines as column 1, or the index throws and the Catch stops the
                    ' import.
                    Dim asNn As String() = curValsa(i, 1).ToString.Split(vbLf)
                    Dim asVorn As String() = curValsa(i, 4).ToString.Split(vbLf)

                    Dim asVF As String() = Nothing
                    ' The date columns may be empty or have fewer lines than column 1. In that
                    ' case the person simply gets no date, which is handled at 158 and 159.
                    If Not IsNothing(curValsa(i, 12)) Then asVF = curValsa(i, 12).ToString.Split(vbLf)
                    Dim asBF As String() = Nothing
                    If Not IsNothing(curValsa(i, 11)) Then asBF = curValsa(i, 11).ToString.Split(vbLf)

                    For iV As Integer = 0 To asNn.Length - 1

                        Dim sNn As String = asNn(iV)
                        Dim sVorn As String = asVorn(iV)
                        Dim sTit As String = asVorn(iV)
                        Dim sCeTitel As String = asVorn(iV)
                        Dim sVF As String = ""
                        Dim sBF As String = ""

                        If asVF IsNot Nothing AndAlso asVF.Length > iV Then sVF = asVF(iV)
                        If asBF IsNot Nothing AndAlso asBF.Length > iV Then sBF = asBF(iV)

                        Dim sSqlMitarb As String = "select * from t_fms_person where PNRExtern='" & sNn.Replace("'", "''") & "'"

                        ' A person is inserted only when no row has the same PNRExtern. Otherwise
                        ' the number is counted and listed as a duplicate. Because the check runs
                        ' per line, a number repeated inside the same file is also caught after
                        ' its first insert.
                        If ds.RunQuery(sSqlMitarb).Rows.Count = 0 Then

                            ' The next PNR is read again for every insert, so each new record
                            ' follows the one before it. Only A-numbers count: the highest
                            ' "A000041" gives 42 and then "A000042", and none gives "A000001".
                            Dim sSqlh As String = "select max(replace(pnr,'A',''))+1 as naechstePNR from t_fms_person where pnr like 'A%'"
                            Dim drh As DataRow = ds.GetFirstRow(sSqlh)

                            Dim sPnrNv As String = ""
                            If IsDBNull(drh("naechstePNR")) Then
                                sPnrNv = "A000001"
                            Else
                                sPnrNv = "A" & Right("000000" & drh("naechstePNR"), 6)
                            End If

                            ' The last space-separated word becomes fnam and everything before it
                            ' becomes vnam with a trailing space. So "A B C" gives vnam "A B " and
                            ' fnam "C", and a single word gives an empty vnam.
                            Dim asIdent As String() = sCeTitel.Split(" ")
                            Dim sVN As String = ""
                            Dim sFN As String = ""

                            For iP As Integer = 0 To asIdent.Length - 1
                                If iP = asIdent.Length - 1 Then
                                    sFN = asIdent(iP)
                                Else
                                    sVN = sVN & asIdent(iP) & " "
                                End If
                            Next

                            ' All columns are collected as parameters and written by one
                            ' PerformInsert. Values taken from the sheet therefore go in as
                            ' parameters rather than as SQL text.
                            Dim ubm As New BLL.InsertUpateManager(ds, "T_FMS_PERSON")
                            ubm.AddDataParameter("pnr", sPnrNv)
                            ubm.AddDataParameter("pnrextern", sNn)
                            ubm.AddDataParameter("dvernr", 1)
                            ubm.AddDataParameter("vondat", "20160725")
                            ubm.AddDataParameter("perstype", "10")
                            ubm.AddDataParameter("vnam", sVN)
                            ubm.AddDataParameter("fnam", sFN)
                            ubm.AddDataParameter("ident", sCeTitel)
                            If sVF <> String.Empty Then
                                ' Text of 10 characters or more, such as "01.08.2016" or
                                ' "01.08.2016 00:00:00", is parsed and written as "01.08.16".
                                ' Shorter text keeps its first 8 characters, so it must be at
                                ' least 8 long or Substring throws.
                                If sVF.Length >= 10 Then
                                    Dim dtVF As Date = CDate(sVF)
                                    ubm.AddDataParameter("eindat", dtVF.ToString("dd.MM.yy"))
                                Else
                                    ubm.AddDataParameter("eindat", sVF.Substring(0, 8))
                                End If
                            End If

                            ' The exit date follows the same length rule as the entry date above.
                            If sBF <> String.Empty Then
                                If sBF.Length >= 10 Then
                                    Dim dtBF As Date = CDate(sBF)
                                    ubm.AddDataParameter("ausdat", dtBF.ToString("dd.MM.yy"))
                                Else
                                    ubm.AddDataParameter("ausdat", sBF.Substring(0, 8))
                                End If
                            End If

                            ubm.AddDataParameter("dort", curValsa(i, 3))

                            ubm.PerformInsert()
                            iSuccess += 1
                        Else
                            iError += 1
                            doppelte &= sNn & ", "
                        End If
                    Next
                Else
                    ' A row whose first column is empty is reported by its sheet row number, which
                    ' is the array index i because the array starts at row 1.
                    iNochPerson += 1
                    meldung = meldung & "Keine PNR in Zeile " & i & vbNewLine
                End If

            Next


            meldung &= vbNewLine & iSuccess & " Personen hinzugefügt" & vbNewLine
            meldung &= iError & " Personen geändert/doppelt" & vbNewLine
            meldung &= iNochPerson & " Personen haben keine PNR eingetragen" & vbNewLine
            meldung &= "Doppelte " & doppelte & vbNewLine

            If meldung <> String.Empty Then
                ShowMeldungsFenster(meldung, 800, 600, "Information Import Personen")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Personalmanagement), "Fehler beim Import der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Public Shared Sub PersdatenImportKuerzel(ds As TORTERIODataSource)
        Try

            Dim meldung As String = ""

            Dim fileName As String = "M:\CAFM\Downloads\Mustermann\Kukurz_bereinigt_161007.xlsx"

            Dim objApp As Object = CreateObject("Excel.Application")
            objApp.Visible = True

            Dim oBooks As Object = objApp.Workbooks
            Dim oBook As Object = oBooks.Open(fileName)
            Dim oSheet As Object = oBook.Worksheets("Tabelle1")

            Dim iSuccess As Integer = 0
            Dim iError As Integer = 0

            Dim curValsa As System.Array = oSheet.UsedRange.Value

            objApp.Quit()

            For i As Integer = 2 To curValsa.GetUpperBound(0)

                ' Rows with an empty column 5 are skipped without a message and without touching
                ' either counter.
                If curValsa(i, 5) IsNot Nothing Then

                    ' The number in column 5 is left-padded to 4 digits and prefixed, so 42
                    ' becomes "0000" & 42 = "000042", then "0042", then "B700042". A value longer
                    ' than 4 digits keeps only its last 4.
                    Dim pnr As String = "B70" & Right("0000" & curValsa(i, 5), 4)
                    Dim sSql As String = "select * from t_fms_person where pnr='" & pnr.Replace("'", "''") & "'"

                    ' Only exactly one match is updated. Both zero rows and several rows with that
                    ' pnr fall into the error branch.
                    If ds.RunQuery(sSql).Rows.Count = 1 Then

                        ' The short name from column 2 has its quotes doubled before it is placed
                        ' in the SQL literal, the same way pnr is handled.
                        Dim sSqlUp As String = "update t_fms_person set KNAM='" & Replace(CStr(curValsa(i, 2)), "'", "''") & "' where pnr='" & pnr.Replace("'", "''") & "'"
                        ds.ExcecuteNonQuery(sSqlUp)
                        iSuccess += 1
                    Else
                        meldung = meldung & "Keine Passende PNR im Excel gefunden (" & pnr & ")" & vbNewLine
                        iError += 1
                    End If
                End If
            Next


            meldung &= iSuccess & " Personen geändert" & vbNewLine
            meldung &= iError & " wurde keine PNR gefunden" & vbNewLine

            If meldung <> String.Empty Then
                ShowMeldungsFenster(meldung, 800, 600, "Information Import Personen")
            End If

            MsgBox("durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Personalmanagement), "Fehler beim Import der Daten " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

End Class
