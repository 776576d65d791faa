' Imports book inventory data from Excel workbooks into the t_bu_inventar table. Each routine
' starts Excel through late-bound COM, reads a worksheet's used range into a two-dimensional array
' and quits Excel, so all later steps work on that array. Rows are written through
' InsertUpateManager: AddDataParameter (and AddWhereParameter for updates), then PerformInsert or
' PerformUpdate. Category sheets become a dictionary that book rows look up by code. The two
' insert routines collect rows without a title into a message window, and every routine reports
' exceptions through LogHandler and quits Excel.
Imports System.Data.SqlClient
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
#Region "Aktenmanagement"
Public Class Buechermanagement

    Public Shared Sub BuechermanagmentImport(ds As TORTERIODataSource)
        Dim oApp As Object = Nothing
        Try
            Dim meldungen As String = ""

            Dim pfad As String
            pfad = "D:\Firma\LORVEMEX\Buchdaten\ImportBuchdaten.xls"

            oApp = CreateObject("Excel.Application")
            oApp.Visible = True

            Dim oBook As Object
            Dim oSheet, oSheetListe As Object
            Dim arr As Array, kategorienListe As Array
            oBook = oApp.Workbooks.Open(pfad)

            oSheet = oBook.Worksheets("Tabelle1")

            arr = oBook.Worksheets("Liste").UsedRange.Value
            kategorienListe = oSheet.UsedRange.Value
            ' UsedRange.Value yields a 1-based array indexed (row, column), which is why the loops
            ' below start at 1 or 2.
            oApp.Quit()

            Dim katList As New Dictionary(Of String, String)

            ' This loop starts at row 1, so the category sheet is read without a header row.
            ' Column 1 is the key and column 3 the category. A repeated code gets the key
            ' "code-column2", so rows ("A","x","C1") and ("A","y","C2") give {"A":"C1",
            ' "A-y":"C2"}.
            For i = 1 To kategorienListe.GetUpperBound(0)
                ' A row with an empty first column holds no category.
                If kategorienListe(i, 1) Is Nothing Then Continue For
                If Not katList.ContainsKey(kategorienListe(i, 1)) Then
                    katList.Add(kategorienListe(i, 1).ToString, kategorienListe(i, 3))
                Else
                    ' If a code repeats with the same column 2 value, this Add throws and the
                    ' whole import stops in the Catch.
                    katList.Add(kategorienListe(i, 1).ToString & "-" & kategorienListe(i, 2).ToString, kategorienListe(i, 3))
                End If

            Next

            ' Row 1 of the book list is a header; column 5 is the title that decides whether a row
            ' is imported.
            For i = 2 To arr.GetUpperBound(0)
                If Not IsDBNull(arr(i, 5)) AndAlso Not arr(i, 5) Is Nothing AndAlso arr(i, 5).ToString.Length > 0 Then

                    Dim um As InsertUpateManager = New InsertUpateManager(ds, "t_bu_inventar")
                    um.AddDataParameter("Standort", "001431")

                    um.AddDataParameter("invnr", "BRN-" & arr(i, 3))
                    ' Dots and commas are removed from the book number, so "1.234" is stored as
                    ' "1234".
                    um.AddDataParameter("nr", arr(i, 3).ToString.Replace(".", "").Replace(",", ""))

                    um.AddDataParameter("titel", arr(i, 5))
                    um.AddDataParameter("autor1", arr(i, 4))

                    ' The combined key "column1-column2" is tried first. With the dictionary
                    ' above, ("A","y") gets C2, while ("A","x") finds no "A-x" and falls back to
                    ' "A", giving C1.
                    If katList.ContainsKey(arr(i, 1) & "-" & arr(i, 2)) Then
                        um.AddDataParameter("kategorie", katList(arr(i, 1) & "-" & arr(i, 2)))

                    Else
                        ' If the plain code is missing as well, the dictionary lookup throws. This
                        ' method opens no transaction, so rows already inserted stay in place.
                        um.AddDataParameter("kategorie", katList(arr(i, 1)))

                    End If

                    um.PerformInsert()
                Else
                    meldungen &= "Kein Titel beim Buchnr.  " & arr(i, 3) & vbCrLf

                End If


            Next

            If meldungen <> String.Empty Then
                FMCommon.ShowMeldungsFenster(meldungen, 800, 600, "Meldungen")
            End If

            MsgBox("import durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Buechermanagement), " " & vbCrLf & ex.Message, ex)
            If oApp IsNot Nothing Then oApp.Quit()
        End Try
    End Sub
#Region "KategorienBuecher"
    ''' <summary>
    ''' Sets freienr and Kategorie again for existing rows whose Standort starts with 001431,
    ''' deriving both from the parts of invnr.
    ''' </summary>
    Public Shared Sub BuechermanagmentKategorienNachziehen(ds As TORTERIODataSource)
        Dim oApp As Object = Nothing
        Try
            Dim meldungen As String = ""

            Dim pfad As String = "c:\Temp\KategorieSKADradevio012015.xls"

            oApp = CreateObject("Excel.Application")
            oApp.Visible = True

            Dim oBook As Object = oApp.Workbooks.Open(pfad)
            Dim oSheet As Object
            Dim kategorienListe As Array

            oSheet = oBook.Worksheets("Kategorie")

            kategorienListe = oSheet.UsedRange.Value
            oApp.Quit()

            Dim katList As New Dictionary(Of String, String)

            ' Here row 1 is skipped as a header, and column 2 serves both as the key suffix and as
            ' the category value.
            For i = 2 To kategorienListe.GetUpperBound(0)
                If Not katList.ContainsKey(kategorienListe(i, 1)) Then
                    katList.Add(kategorienListe(i, 1).ToString, kategorienListe(i, 2))
                Else
                    katList.Add(kategorienListe(i, 1).ToString & "-" & kategorienListe(i, 2).ToString, kategorienListe(i, 2))
                End If

            Next

            Dim sql As String = "select * from t_bu_inventar where standort like '001431%' "
            Dim dt As DataTable = ds.RunQuery(sql)

            For Each row As DataRow In dt.Rows
                Dim um As InsertUpateManager = New InsertUpateManager(ds, "t_bu_inventar")

                Dim kat As String()
                ' An invnr of "BRN-12-3" splits into {"BRN","12","3"}, which gives freienr "12-3"
                ' and a category looked up under "12".
                kat = row.Item("invnr").ToString.Split("-"c)

                um.AddDataParameter("freienr", kat(1) & "-" & kat(2))
                ' An invnr with fewer than three parts, or a code not in katList, throws and ends
                ' the loop, leaving the rows already updated as they are.
                um.AddDataParameter("Kategorie", katList(kat(1)))
                um.AddWhereParameter("id", row.Item("id"))
                um.PerformUpdate()
            Next



            If meldungen <> String.Empty Then
                FMCommon.ShowMeldungsFenster(meldungen, 800, 600, "Meldungen")
            End If

            MsgBox("import durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(Buechermanagement), " " & vbCrLf & ex.Message, ex)
            If oApp IsNot Nothing Then oApp.Quit()
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Inserts every titled row of sheet Tabelle1 of the given file inside a single transaction,
    ''' numbering each book after the current maximum Nr.
    ''' </summary>
    Public Shared Sub BuechermanagmentImportDRARALIO(ds As TORTERIODataSource, PfadFile As String)
        ds.BeginTransaction()
        Dim oApp As Object = Nothing

        Try
            Dim meldungen As String = ""


            oApp = CreateObject("Excel.Application")
            oApp.Visible = True

            Dim oBook As Object = oApp.Workbooks.Open(PfadFile)
            Dim oSheet As Object
            Dim arr As Array

            oSheet = oBook.Worksheets("Tabelle1")

            arr = oSheet.UsedRange.Value

            ' For the 1-based array this equals the last row index, so the loop covers rows 2
            ' through the last row.
            Dim count As Integer = UBound(arr, 1) - LBound(arr, 1) + 1

            oApp.Quit()

            For i = 2 To count
                If Not IsDBNull(arr(i, 2)) AndAlso Not arr(i, 2) Is Nothing AndAlso arr(i, 2).ToString.Length > 0 Then

                    Dim um As InsertUpateManager = New InsertUpateManager(ds, "t_bu_inventar")


                    ' MAX(Nr) is queried again for every row. An empty table gives 1, and a
                    ' maximum of 41 gives 42, stored as nr "0042" and invnr "BNR-0042".
                    Dim höchsteBNR As Object = ds.GetValue("SELECT MAX(Nr) FROM T_BU_INVENTAR")
                    If höchsteBNR Is Nothing OrElse IsDBNull(höchsteBNR) Then höchsteBNR = 1 Else höchsteBNR = Val(höchsteBNR) + 1
                    um.AddDataParameter("invnr", "BNR-" & Format(höchsteBNR, "0000"))
                    um.AddDataParameter("nr", Format(höchsteBNR, "0000"))

                    um.AddDataParameter("freienr", arr(i, 1))

                    um.AddDataParameter("titel", arr(i, 2))

                    um.AddDataParameter("untertitel", arr(i, 3))

                    um.AddDataParameter("autor1", arr(i, 4))
                    um.AddDataParameter("autor2", arr(i, 5))
                    um.AddDataParameter("standort", arr(i, 6))
                    um.AddDataParameter("orgraumbez", arr(i, 7))
                    um.AddDataParameter("rkv_id", arr(i, 8))
                    um.AddDataParameter("abteilung", arr(i, 9))
                    um.AddDataParameter("beschlagwortung", arr(i, 11))

                    um.AddDataParameter("verlag", arr(i, 12))

                    um.AddDataParameter("erscheinungsjahr", arr(i, 13))
                    um.AddDataParameter("kaufdatum", arr(i, 14))

                    um.AddDataParameter("auflage", arr(i, 15))

                    um.AddDataParameter("bandnummer", arr(i, 16))

                    ' ISBN is set only when the cell has a value, and it is converted to text, so
                    ' a numeric cell is stored as its digits.
                    If arr(i, 17) IsNot Nothing Then
                        um.AddDataParameter("isbn", arr(i, 17).ToString)
                    End If
                    um.AddDataParameter("typ", arr(i, 18))
                    um.AddDataParameter("kbez", "ExcelImport")
                    um.AddDataParameter("bibl_id", arr(i, 20))
                    um.AddDataParameter("bemerkung", arr(i, 21))
                    um.PerformInsert()
                Else
                    ' This message reports the array row index, not a book number.
                    meldungen &= "Kein Titel in Buchnr.  " & i.ToString & vbCrLf
                End If
            Next

            If meldungen <> String.Empty Then
                FMCommon.ShowMeldungsFenster(meldungen, 800, 600, "Meldungen")
            End If
            ' The commit happens only after all rows and the message window, so an exception
            ' anywhere before it discards the whole import.
            ds.CommitTransaction()
            MsgBox("import durch")
        Catch ex As Exception
            ds.RollbackTransaction()
            LogHandler.ShowError(GetType(Buechermanagement), "Importdaten wurden rückgesetzt/gelöscht " & vbCrLf & ex.Message, ex)
            If oApp IsNot Nothing Then oApp.Quit()
        End Try
    End Sub

End Class
#End Region
