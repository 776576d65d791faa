' Updates SAP inventory records from a fixed Excel workbook. ImportInventarSZL opens the workbook
' through late-bound Excel automation, copies the used range of sheet "Tabelle1" into an array and
' closes Excel. It then updates the descriptions and room id of each t_um_inventar_sap row whose
' inventory number appears in the sheet. Numbers not found are listed in a summary window.
Imports System.IO
Imports OfficeOpenXml
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure

Public Class Inventarmanagement
    Public Shared Sub ImportInventarSZL(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        Dim objExcel As Object = Nothing
        Try
            Dim strTextzulaengliche As String = ""
            Dim file As String = "C:\Temp\RKVView\INVENTARISIERUNG.xlsx"


            objExcel = CreateObject("Excel.Application")


            objExcel.Visible = True

            Dim objWorkbook = objExcel.Workbooks.Open(file)
            Dim sheet = objWorkbook.Worksheets("Tabelle1")

            Dim tCountRows As Integer = 0
            ' arrData enthält die Werte in einem zweidimensionalen Array:
            Dim arrData As System.Array = sheet.UsedRange.Value

            ' Excel schließen:
            objExcel.Quit()
            ' Starts at index 2 to skip the first used row. Column 4 holds the room text, column 7
            ' the inventory number, and columns 8 and 9 the two descriptions.
            For i As Integer = 2 To arrData.GetUpperBound(0)
                ' The room id is the second part after splitting on "---", so "A---0000020101"
                ' gives "0000020101". Text without "---" makes RKVID(1) throw, which ends the
                ' loop, and rows already updated stay changed.
                Dim RKVID() As String = Split(arrData(i, 4), "---")
                Dim inventarnummer As String = arrData(i, 7)
                Dim tQuery = "select * from t_um_inventar_sap where inventarnummer='" & Replace(inventarnummer, "'", "''") & "'"
                Dim tDT As DataTable = ds.RunQuery(tQuery)
                If tDT.Rows.Count > 0 Then

                    Dim tsql = "update t_um_inventar_sap set" & vbCrLf
                    tsql &= "bezeichnung='" & Replace(CStr(arrData(i, 8)), "'", "''") & "'" & vbCrLf
                    tsql &= ",[bezeichnung 2]='" & Replace(CStr(arrData(i, 9)), "'", "''") & "'" & vbCrLf
                    tsql &= ",ixfms_rkvid='" & Replace(RKVID(1), "'", "''") & "'" & vbCrLf


                    tsql &= "where inventarnummer='" & Replace(inventarnummer, "'", "''") & "'" & vbCrLf
                    ds.ExcecuteNonQuery(tsql)
                    tCountRows += 1
                Else
                    strTextzulaengliche &= "Inventargegenstand nicht vorhanden " & inventarnummer & " Zeile:" & i & vbCrLf

                End If
            Next

            ' The count line is always appended, so the message is never empty and the window
            ' always opens.
            strTextzulaengliche &= tCountRows & " Inventargegenstände geändert" & vbCrLf

            If strTextzulaengliche <> String.Empty Then
                FMCommon.ShowMeldungsFenster(strTextzulaengliche, 800, 600, "Information Import Inventar")
            End If
            MsgBox("durch")

        Catch ex As Exception
            LogHandler.ShowError(GetType(Inventarmanagement), "Fehler beim Update des Inventar " & vbCrLf & ex.Message, ex)
            ' Closes Excel if the failure left it open, for example when the workbook could not be
            ' opened.
            If objExcel IsNot Nothing Then objExcel.Quit()
        End Try

    End Sub
End Class
