' Stand-in for Excel automation (CreateObject("Excel.Application")): Mono's CreateObject makes this class from its
' ProgId. It reads .xlsx and .xls workbooks through ExcelDataReader and offers the members the plug-in calls, with
' values as Excel gives them: 1-based Object(,) arrays, numbers as Double, dates as Date, empty cells as Nothing.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Namespace ExcelStandIn

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Private ReadOnly m_Workbooks As New Workbooks

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return m_Workbooks
            End Get
        End Property

        Public ReadOnly Property Workbooks(index As Object) As Workbook
            Get
                Return m_Workbooks(index)
            End Get
        End Property

        ' A sheet of the active (last opened) workbook.
        Public ReadOnly Property Worksheets(index As Object) As Worksheet
            Get
                Return m_Workbooks.Items.Last().Worksheets(index)
            End Get
        End Property

        Public Sub Quit()
            m_Workbooks.Items.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Items As New List(Of Workbook)

        ''' <summary>
        ''' Excel also accepts a workbook's name here, but this stub accepts only a 1-based number.
        ''' </summary>
        Default Public ReadOnly Property Item(index As Object) As Workbook
            Get
                Return Items(CInt(index) - 1)
            End Get
        End Property

        ''' <summary>
        ''' This stub keeps only each sheet's cell values, read into memory once, so the formats and
        ''' formulas that Excel loads are lost.
        ''' </summary>
        Public Function Open(Filename As String) As Workbook
            Dim book As New Workbook
            Using stream = File.Open(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), reader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim rows As New List(Of Object())
                    While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        For i = 0 To reader.FieldCount - 1
                            row(i) = reader.GetValue(i)
                        Next
                        rows.Add(row)
                    End While
                    book.Sheets.Add(New Worksheet(reader.Name, rows))
                Loop While reader.NextResult()
            End Using
            Items.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly Sheets As New List(Of Worksheet)

        ' By 1-based position or by name.
        Public ReadOnly Property Worksheets(index As Object) As Worksheet
            Get
                If TypeOf index Is String Then Return Sheets.First(Function(s) String.Equals(s.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                Return Sheets(CInt(index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Public ReadOnly Property Name As String
        Private ReadOnly m_Rows As List(Of Object())

        Friend Sub New(name As String, rows As List(Of Object()))
            Me.Name = name
            m_Rows = rows
        End Sub

        Friend Function Cell(row As Integer, col As Integer) As Object
            If row > m_Rows.Count OrElse col > m_Rows(row - 1).Length Then Return Nothing
            Dim value = m_Rows(row - 1)(col - 1)
            Return If(TypeOf value Is String AndAlso CStr(value) = "", Nothing, value)
        End Function

        ' From the first to the last used row and column.
        Public ReadOnly Property UsedRange As ExcelRange
            Get
                Dim used = From r In Enumerable.Range(1, m_Rows.Count), c In Enumerable.Range(1, If(m_Rows.Count = 0, 0, m_Rows.Max(Function(x) x.Length)))
                           Where Cell(r, c) IsNot Nothing Select r, c
                If Not used.Any() Then Return New ExcelRange(Me, 1, 1, 1, 1)
                Return New ExcelRange(Me, used.Min(Function(u) u.r), used.Min(Function(u) u.c), used.Max(Function(u) u.r), used.Max(Function(u) u.c))
            End Get
        End Property

        ' An address such as "A1" or "A1:F350".
        Public Function Range(address As String) As ExcelRange
            ' Excel also accepts names, whole rows or columns and several areas, but this stub
            ' accepts only one cell or one A1-style rectangle.
            Dim parts = address.Split(":"c).Select(Function(a) Regex.Match(a.ToUpper(), "^\$?([A-Z]+)\$?(\d+)$")).ToArray()
            Dim col = Function(m As Match) m.Groups(1).Value.Aggregate(0, Function(n, ch) n * 26 + Asc(ch) - 64)
            Dim last = parts(parts.Length - 1)
            Return New ExcelRange(Me, CInt(parts(0).Groups(2).Value), col(parts(0)), CInt(last.Groups(2).Value), col(last))
        End Function
    End Class

    Public Class ExcelRange
        Private ReadOnly m_Sheet As Worksheet
        Private ReadOnly m_Top, m_Left, m_Bottom, m_Right As Integer

        Friend Sub New(sheet As Worksheet, top As Integer, left As Integer, bottom As Integer, right As Integer)
            m_Sheet = sheet : m_Top = top : m_Left = left : m_Bottom = bottom : m_Right = right
        End Sub

        ' One cell gives its value, several a 1-based Object(,).
        Public ReadOnly Property Value As Object
            Get
                If m_Top = m_Bottom AndAlso m_Left = m_Right Then Return m_Sheet.Cell(m_Top, m_Left)
                Dim values = CType(Array.CreateInstance(GetType(Object), {m_Bottom - m_Top + 1, m_Right - m_Left + 1}, {1, 1}), Object(,))
                For r = m_Top To m_Bottom
                    For c = m_Left To m_Right
                        values(r - m_Top + 1, c - m_Left + 1) = m_Sheet.Cell(r, c)
                    Next
                Next
                Return values
            End Get
        End Property

        ''' <summary>
        ''' Excel's Value2 gives dates as serial Doubles, but this stub returns Value unchanged, so
        ''' dates stay Date.
        ''' </summary>
        Public ReadOnly Property Value2 As Object
            Get
                Return Value
            End Get
        End Property
    End Class

End Namespace
