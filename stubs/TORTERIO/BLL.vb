' Stand-in for the host library's business layer (TORTERIO.BLL and below): the insert/update builder, the
' progress and message windows, the common helpers and the host's person, company, account, energy,
' property and document services, each on the host's tables in stubs/db.
Imports System.Data.Common
Imports System.Globalization
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    ' Builds one INSERT or UPDATE of a table with every value passed as a parameter.
    Public Class InsertUpateManager
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_Table As String
        Private ReadOnly m_Data As New List(Of KeyValuePair(Of String, Object))
        Private ReadOnly m_Where As New List(Of KeyValuePair(Of String, Object))

        Public Sub New(ds As TORTERIODataSource, tableName As String)
            m_ds = ds
            m_Table = tableName
        End Sub

        Public Sub AddDataParameter(columnName As String, value As Object)
            m_Data.Add(New KeyValuePair(Of String, Object)(columnName, value))
        End Sub

        Public Sub AddWhereParameter(columnName As String, value As Object)
            m_Where.Add(New KeyValuePair(Of String, Object)(columnName, value))
        End Sub

        ' Quoted, so that a column may have any name (desc, a header text); the tables' names are in lower case.
        Private Shared Function Column(name As String) As String
            Return """" & name.ToLower().Replace("""", """""") & """"
        End Function

        Private Function Parameters(prefix As String, values As List(Of KeyValuePair(Of String, Object))) As List(Of DbParameter)
            Return values.Select(Function(v, i) m_ds.GetNewParameter(prefix & i, v.Value)).ToList()
        End Function

        Public Function PerformInsert() As Integer
            Dim sql = "insert into " & m_Table & " (" & String.Join(", ", m_Data.Select(Function(v) Column(v.Key))) & ") values (" &
                      String.Join(", ", m_Data.Select(Function(v, i) "@d" & i)) & ")"
            Return m_ds.ExcecuteNonQuery(sql, Parameters("d", m_Data).ToArray())
        End Function

        Public Function PerformUpdate() As Integer
            Dim sql = "update " & m_Table & " set " & String.Join(", ", m_Data.Select(Function(v, i) Column(v.Key) & " = @d" & i))
            If m_Where.Count > 0 Then sql &= " where " & String.Join(" and ", m_Where.Select(Function(v, i) Column(v.Key) & " = @w" & i))
            Return m_ds.ExcecuteNonQuery(sql, Parameters("d", m_Data).Concat(Parameters("w", m_Where)).ToArray())
        End Function

        ' The highest value of the column in the table, i.e. the key of the row just inserted.
        Public Function SelectMaxId(columnName As String) As Integer
            Return CInt(FMCommon.GetMaxAutoIDFromTable(m_ds, m_Table, columnName))
        End Function
    End Class

    Public Class FProgressform
        Inherits Form
        Private ReadOnly m_Bar As New ProgressBar With {.Dock = DockStyle.Top}
        Private ReadOnly m_Text As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Both, .ReadOnly = True}

        Public Sub New(minimum As Integer, maximum As Integer)
            Text = "Fortschritt"
            Size = New Size(600, 400)
            m_Bar.Minimum = minimum
            m_Bar.Maximum = Math.Max(minimum, maximum)
            Controls.Add(m_Text)
            Controls.Add(m_Bar)
        End Sub

        Public Property AusgabeText As String
            Get
                Return m_Text.Text
            End Get
            Set(value As String)
                m_Text.Text = value
            End Set
        End Property

        Public Property ProgressValue As Integer
            Get
                Return m_Bar.Value
            End Get
            Set(value As Integer)
                m_Bar.Value = Math.Min(Math.Max(value, m_Bar.Minimum), m_Bar.Maximum)
            End Set
        End Property
    End Class

    Public Class FMCommon
        ' A modal window with the text, closed by its OK button.
        Public Shared Sub ShowMeldungsFenster(text As String, width As Integer, height As Integer, title As String)
            Using frm As New Form With {.Text = title, .Size = New Size(width, height), .StartPosition = FormStartPosition.CenterScreen}
                Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
                frm.Controls.Add(New TextBox With {.Text = text, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill})
                frm.Controls.Add(ok)
                frm.AcceptButton = ok
                frm.ShowDialog()
            End Using
        End Sub

        ' The highest value of the column, 0 for an empty table.
        Public Shared Function GetMaxAutoIDFromTable(ds As TORTERIODataSource, tableName As String, columnName As String) As Object
            Dim value = ds.GetValue("select max(" & columnName & ") from " & tableName)
            Return If(value Is Nothing OrElse IsDBNull(value), 0, value)
        End Function

        ' Dates as the host stores them: x8 = yyyyMMdd, x14 = yyyyMMddHHmmss.
        Public Shared Function DateToString(value As Date) As String
            Return value.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
        End Function

        Public Shared Function FromX8Date(value As String) As Date
            Return Date.ParseExact(value.Trim().Substring(0, 8), "yyyyMMdd", CultureInfo.InvariantCulture)
        End Function

        Public Shared Function ToX14Date(value As Object) As String
            Return CDate(value).ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
        End Function

        ' The day alone, with the time part as zeros.
        Public Shared Function ToX14DateNulled(value As Date) As String
            Return value.ToString("yyyyMMdd", CultureInfo.InvariantCulture) & "000000"
        End Function

        Public Shared Sub AddTextboxColumnToDG(dg As DataGridView, columnName As String, headerText As String, dataPropertyName As String,
                                               fillWeight As Integer, width As Integer,
                                               Optional autoSize As DataGridViewAutoSizeColumnsMode = 0,
                                               Optional isReadOnly As Boolean = True, Optional visible As Boolean = True, Optional format As String = Nothing,
                                               Optional alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet)
            Dim col As New DataGridViewTextBoxColumn With {.Name = columnName, .HeaderText = headerText, .DataPropertyName = dataPropertyName,
                .FillWeight = fillWeight, .Width = width, .AutoSizeMode = CType(CInt(autoSize), DataGridViewAutoSizeColumnMode), .ReadOnly = isReadOnly, .Visible = visible}
            If format IsNot Nothing Then col.DefaultCellStyle.Format = format
            col.DefaultCellStyle.Alignment = alignment
            dg.Columns.Add(col)
        End Sub

        Public Shared Sub AddCheckboxColumnToDG(dg As DataGridView, columnName As String, headerText As String, dataPropertyName As String,
                                                width As Integer, autoSize As DataGridViewAutoSizeColumnsMode, isReadOnly As Boolean, visible As Boolean)
            dg.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = columnName, .HeaderText = headerText, .DataPropertyName = dataPropertyName,
                .Width = width, .AutoSizeMode = CType(CInt(autoSize), DataGridViewAutoSizeColumnMode), .ReadOnly = isReadOnly, .Visible = visible})
        End Sub
    End Class

End Namespace
