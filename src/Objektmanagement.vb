' Bulk data-maintenance routines for property objects in t_objekt, both run against a
' TORTERIODataSource and writing through Liegenschaftsmanagement.InsertKategorieModul. Each call
' receives a key built as "liegid-objid", a category code, a description and a value that ends in
' a semicolon. One routine asks for confirmation and attaches a fixed set of five
' building-maintenance responsibility categories to every object under several property-number
' prefixes. The other reads a spreadsheet through Excel automation and maps each row's text cells
' to category codes and fixed values. It then updates or inserts per object, and both routines
' report failures through LogHandler.ShowError instead of rethrowing.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.DBHandler
Imports TORTERIO.DMS
Imports TORTERIO.Plugin
Imports System.IO
Imports TORTERIO.BLL
Imports TORTERIO.Translation
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting
Imports TORTERIO.Security

Public Class Objektmanagement

    ''' <summary>
    ''' Runs only when the user answers Yes. For every object whose liegid begins with 0012, 0013,
    ''' 0015, 0024 or 0008, in that order, it adds the same five GE-* responsibility categories with
    ''' an empty value. Each prefix has its own query and a loop with an identical body, so adding
    ''' or renaming a category means editing all five loops.
    ''' </summary>
    Public Shared Sub ImportObjektverantwortlicheMagMeldatia(ByVal ds As TORTERIODataSource)
        Try
            If MsgBox("wollen sie die Objektverantwortlichen für die objekte nachziehen", MsgBoxStyle.YesNo) = vbYes Then
                ' LIKE '0012%' matches any liegid that starts with those four characters, such as
                ' "001234". A query with no matching rows simply skips its loop.
                Dim sql As String = "select * from t_objekt where liegid like '0012%'"
                Dim dt_temp As DataTable = ds.RunQuery(sql)
                For Each dr As DataRow In dt_temp.Rows
                    ' The object key joins liegid and objid with a hyphen, e.g. "001234" and "002"
                    ' give "001234-002". This is the same form the spreadsheet import builds.
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Ernste-Schäden", "Zuständigkeit bei Gebäudeerhaltung - Ernste Schäden", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Hülle", "Zuständigkeit bei Gebäudeerhaltung - Hülle", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Innen", "Zuständigkeit bei Gebäudeerhaltung - Innen", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Wartung", "Zuständigkeit bei Gebäudeerhaltung - Wartung", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-ZV", "Zuständigkeit bei Gebäudeerhaltung - Zus. Vereinbarung", "")

                Next

                sql = "select * from t_objekt where liegid like '0013%'"
                dt_temp = ds.RunQuery(sql)
                For Each dr As DataRow In dt_temp.Rows
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Ernste-Schäden", "Zuständigkeit bei Gebäudeerhaltung - Ernste Schäden", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Hülle", "Zuständigkeit bei Gebäudeerhaltung - Hülle", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Innen", "Zuständigkeit bei Gebäudeerhaltung - Innen", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Wartung", "Zuständigkeit bei Gebäudeerhaltung - Wartung", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-ZV", "Zuständigkeit bei Gebäudeerhaltung - Zus. Vereinbarung", "")
                Next

                sql = "select * from t_objekt where liegid like '0015%'"
                dt_temp = ds.RunQuery(sql)
                For Each dr As DataRow In dt_temp.Rows
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Ernste-Schäden", "Zuständigkeit bei Gebäudeerhaltung - Ernste Schäden", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Hülle", "Zuständigkeit bei Gebäudeerhaltung - Hülle", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Innen", "Zuständigkeit bei Gebäudeerhaltung - Innen", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Wartung", "Zuständigkeit bei Gebäudeerhaltung - Wartung", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-ZV", "Zuständigkeit bei Gebäudeerhaltung - Zus. Vereinbarung", "")
                Next

                sql = "select * from t_objekt where liegid like '0024%'"
                dt_temp = ds.RunQuery(sql)
                For Each dr As DataRow In dt_temp.Rows
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Ernste-Schäden", "Zuständigkeit bei Gebäudeerhaltung - Ernste Schäden", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Hülle", "Zuständigkeit bei Gebäudeerhaltung - Hülle", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Innen", "Zuständigkeit bei Gebäudeerhaltung - Innen", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Wartung", "Zuständigkeit bei Gebäudeerhaltung - Wartung", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-ZV", "Zuständigkeit bei Gebäudeerhaltung - Zus. Vereinbarung", "")
                Next

                sql = "select * from t_objekt where liegid like '0008%'"
                dt_temp = ds.RunQuery(sql)
                For Each dr As DataRow In dt_temp.Rows
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Ernste-Schäden", "Zuständigkeit bei Gebäudeerhaltung - Ernste Schäden", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Hülle", "Zuständigkeit bei Gebäudeerhaltung - Hülle", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Innen", "Zuständigkeit bei Gebäudeerhaltung - Innen", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-Wartung", "Zuständigkeit bei Gebäudeerhaltung - Wartung", "")
                    Liegenschaftsmanagement.InsertKategorieModul(ds, dr.Item("liegid") & "-" & dr.Item("objid"), "GE-ZV", "Zuständigkeit bei Gebäudeerhaltung - Zus. Vereinbarung", "")
                Next
                ' Reached only if every query and insert above completed without an exception.
                MsgBox("Anlegen erfolgreich", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' Any exception, from a query or an insert, ends the whole run at that point. Later
            ' prefixes are not processed, and the success message is not shown.
            LogHandler.ShowError(GetType(Objektmanagement), " " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the first sheet of a workbook at a fixed path into memory and closes Excel. It then
    ''' walks the rows from the second one on, turning column 1 into liegid and objnr and columns 3
    ''' to 9 into responsibilities. Column 3 triggers a direct update of t_objekt, while columns 4
    ''' to 9 each map specific texts to a category code and a fixed semicolon-terminated value. A
    ''' cell whose text matches none of the listed values produces no write for that column.
    ''' </summary>
    Public Shared Sub BrunnenImportMagMeldatiaObjekte(ByVal ds As TORTERIODataSource)
        ' Declared outside Try so the Catch block can still reach the Excel instance and close it.
        Dim xls As Object
        Try
            Dim sheet As Object
            Dim row As Integer = 10
            Dim file As String = "C:\Temp\Import\OB-Liste-Brunnen-Import.xls"
            Dim nichtgefunden As String = ""
            ' Late-bound COM automation, so Excel must be installed and the file must exist at the
            ' path above.
            xls = CreateObject("Excel.Application")
            xls.Visible = True

            xls.Workbooks.Open(file)
            Dim wb As Object = xls.Workbooks(1)
            sheet = xls.Worksheets(1)
            Dim ws As Object = sheet.Range("A1")
            ' UsedRange.Value returns a 2-D array indexed (row, column) from 1. So xlsarray(i, 1)
            ' is column A of the i-th used row when the used range begins at A1.
            Dim xlsarray As Array = sheet.UsedRange.Value
            ' The starting value of 10 is replaced by the number of used rows, e.g. bounds 1 to
            ' 120 give row = 120.
            row = UBound(xlsarray, 1) - LBound(xlsarray, 1) + 1
            Dim col As Integer = UBound(xlsarray, 2) - LBound(xlsarray, 2) + 1

            ' Excel can be closed here because every cell value has already been copied into
            ' xlsarray.
            xls.Quit()
            Dim liegid, objnr As String
            liegid = ""
            objnr = ""
            Dim fpf As New TORTERIO.BLL.FProgressform(0, row)
            fpf.Show()
            ' Starts at 2 to skip the header row, so with row = 120 it processes 119 data rows.
            For i As Integer = 2 To row
                ' Takes the first four characters of column 1 and left-pads them with zeros to
                ' six, e.g. "1234/2" gives liegid "001234" and objnr "002". The characters after
                ' the separator are the object number, so "1234/12" gives objnr "012".
                liegid = Microsoft.VisualBasic.Right("000000" & Left(xlsarray(i, 1), 4), 6)
                objnr = Right("000" & Mid(xlsarray(i, 1), 6), 3)
                ' Columns 3 to 9 each hold one responsibility as text. The comparisons below need
                ' exact matches, including spaces and punctuation.
                Dim betriebstech As String = xlsarray(i, 3)
                Dim anstrahl As String = xlsarray(i, 4)
                Dim zimmerei As String = xlsarray(i, 5)
                Dim reinigung As String = xlsarray(i, 6)
                Dim reinigungwasser As String = xlsarray(i, 7)
                Dim trinkwasser As String = xlsarray(i, 8)
                Dim umwaelz As String = xlsarray(i, 9)
                ' Only this exact name sets betr_haustech; any other value leaves that column
                ' unchanged.
                If betriebstech = "Mustermann" Then
                    ' Single quotes are doubled so liegid and objnr stay inside their SQL string
                    ' literals.
                    Dim sql As String = "update t_objekt set betr_haustech = '0014095;' where liegid='" & Replace(liegid, "'", "''") & "' and objid='" & Replace(objnr, "'", "''") & "'"
                    ds.ExcecuteNonQuery(sql)
                End If


                If anstrahl = "MA 6/04 (ö.Beleuchtung)" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Anstrahlkontrolle", "T-Anstrahlkontrolle", "9996745;")
                End If
                ' The branches exclude each other, so a row adds at most one T-Einhausung entry.
                If zimmerei = "MA 6/04 (Zimmerei)" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Einhausung", "T-Einhausung", "9996753;")
                ElseIf zimmerei = "MA 6/02 (Kanalamt)" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Einhausung", "T-Einhausung", "9996748;")
                ElseIf zimmerei = " Fremdvergabe" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Einhausung", "T-Einhausung", "9996752;")
                End If
                ' Two possible sources map to two different fixed values for the same T-Reinigung
                ' category.
                If reinigung = "MA 6/04 (Straßenreinigung)" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Reinigung", "T-Reinigung", "9996746;")
                ElseIf reinigung = "MA7/04" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Reinigung", "T-Reinigung", "9996747;")
                End If

                ' Same pattern again, with at most one T-Reinigung-Wasser entry per row.
                If reinigungwasser = "MA 6/02 (Kanalamt)" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Reinigung-Wasser", "T-Reinigung-Wasser", "9996748;")
                ElseIf reinigungwasser = "Privatvergabe" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Reinigung-Wasser", "T-Reinigung-Wasser", "9996751;")
                ElseIf reinigungwasser = "MA7/04" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Reinigung-Wasser", "T-Reinigung-Wasser", "9996747;")
                End If
                ' Columns 8 and 9 each recognise a single text value only.
                If trinkwasser = "MA 7/02 (Wihof)" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Trinkwasserkontrolle", "T-Trinkwasserkontrolle", "9996749;")
                End If
                If umwaelz = "MA 6/04 (Str+BA)" Then
                    Liegenschaftsmanagement.InsertKategorieModul(ds, liegid & "-" & objnr, "T-Umwälzkontrolle", "T-Umwälzkontrolle", "9996750;")
                End If
            Next
            fpf.AusgabeText = nichtgefunden
            ' Quit is called again on the same instance after the loop has finished.
            xls.Quit()

            MsgBox("Import erfolgreich")

        Catch ex As Exception
            ' Logs the error and, if the instance was created, closes Excel. Rows after the
            ' failing one are not processed.
            LogHandler.ShowError(GetType(Mietflaechenmanagement), "Fehler beim Import der Areale und Mieter " & vbCrLf & ex.Message, ex)
            If xls IsNot Nothing Then xls.Quit()
        End Try
    End Sub
End Class
