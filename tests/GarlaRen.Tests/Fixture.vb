' Shared test helpers: a clean database per test class, the host example's window with DMMain, a click on a
' DMMain button as a user makes it, and an answer to every modal window the job opens (its text is kept).
Imports System.Reflection
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Fixture
    Implements IDisposable

    Public Const Server As String = "Host=127.0.0.1;Port=5433;Username=postgres;"
    ' A database of its own per test class (Npgsql keeps the types it read per connection string).
    Public ReadOnly Database As String = "garlaren_test_" & Guid.NewGuid().ToString("N")
    Public ReadOnly ConnectionString As String = Server & "Database=" & Database
    Public ReadOnly WorkDir As String = Path.Combine(Path.GetTempPath(), "garlaren-tests", Guid.NewGuid().ToString("N"))
    Public ReadOnly Messages As New List(Of String)
    Public Property Answer As DialogResult = DialogResult.Yes
    ' Called with a job's own modal window (not a message), which the test works in before it is closed.
    Public Property OnWindow As Action(Of Form)
    Private ReadOnly m_Inspected As New HashSet(Of Form)
    Private m_WindowError As Exception
    Public ReadOnly Window As Form
    Private ReadOnly m_Timer As New Timer With {.Interval = 100}

    ' A fresh database from stubs/db, the host started on it, its window shown, the working directory set.
    Public Sub New()
        ServerCommand("create database " & Database)
        Dim dbDir = Path.Combine(RepoRoot, "stubs", "db")
        ' Loaded through a connection string of its own, so that the types it makes are known to the others.
        Using con As New NpgsqlConnection(ConnectionString & ";Application Name=setup")
            con.Open()
            For Each file In Directory.GetFiles(dbDir, "*.sql").OrderBy(Function(f) f)
                Using cmd As New NpgsqlCommand(IO.File.ReadAllText(file), con)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' The shell stand-in (explorer.exe) lies beside the tests.
        Environment.SetEnvironmentVariable("PATH", AppDomain.CurrentDomain.BaseDirectory & ":" & Environment.GetEnvironmentVariable("PATH"))
        Directory.CreateDirectory(WorkDir)
        Environment.CurrentDirectory = WorkDir
        ' The host example's properties from its configuration; its data source is this class's database.
        Dim hostSettings As New Specialized.NameValueCollection
        For Each setting As Configuration.KeyValueConfigurationElement In AppSettingsOf("Host.exe")
            hostSettings(setting.Key) = setting.Value
        Next
        Host.HostProgram.Configure(hostSettings)
        Host.HostProgram.Start(New Dictionary(Of String, String) From {{"FMDatenbank", ConnectionString}}, 7777)
        Window = Host.HostProgram.CreateWindow()
        Window.Show()
        AddHandler m_Timer.Tick, AddressOf AnswerModalWindows
        m_Timer.Start()
    End Sub

    Public Shared ReadOnly Property RepoRoot As String
        Get
            Dim dir = AppDomain.CurrentDomain.BaseDirectory
            While Not Directory.Exists(Path.Combine(dir, "stubs", "db"))
                dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
            End While
            Return dir
        End Get
    End Property

    ' The settings in the App.config of a program beside the tests (the host example, the building-control stand-in).
    Public Shared Function AppSettingsOf(program As String) As Configuration.KeyValueConfigurationCollection
        Return Configuration.ConfigurationManager.OpenExeConfiguration(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, program)).AppSettings.Settings
    End Function

    Public ReadOnly Property Plugin As GarlaRen.DMMain
        Get
            Return Window.Controls.OfType(Of GarlaRen.DMMain)().Single()
        End Get
    End Property

    Private Shared Sub ServerCommand(sql As String)
        Using con As New NpgsqlConnection(Server & "Database=postgres"), cmd As New NpgsqlCommand(sql, con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Execute(sql As String)
        Using con As New NpgsqlConnection(ConnectionString), cmd As New NpgsqlCommand(sql, con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Query(sql As String) As DataTable
        Dim table As New DataTable
        Using con As New NpgsqlConnection(ConnectionString), adapter As New NpgsqlDataAdapter(sql, con)
            adapter.Fill(table)
        End Using
        Return table
    End Function

    ' The rows of a query, each as its values joined by "|".
    Public Function Values(sql As String) As String()
        Return Query(sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)))).ToArray()
    End Function

    ' The text of the progress window the job left open.
    Public ReadOnly Property ProgressText As String
        Get
            Return Application.OpenForms.OfType(Of TORTERIO.BLL.FProgressform)().Last().AusgabeText
        End Get
    End Property

    ' Selects the tab that holds the control, as a user does, and clicks it.
    Public Sub Click(name As String)
        Dim button = CType(Plugin.Controls.Find(name, True).Single(), Button)
        Dim parent As Control = button
        While parent IsNot Nothing
            If TypeOf parent Is TabPage Then CType(parent.Parent, TabControl).SelectedTab = CType(parent, TabPage)
            parent = parent.Parent
        End While
        Application.DoEvents()
        button.PerformClick()
        Application.DoEvents()
        If m_WindowError IsNot Nothing Then Throw New Exception("in the job's window", m_WindowError)
    End Sub

    ' Keeps the text of each modal window and closes it: Answer where it asks, OK where it tells.
    Private Sub AnswerModalWindows(sender As Object, e As EventArgs)
        For Each frm In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Not m_Inspected.Contains(f)).ToList()
            Dim textField = frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If textField Is Nothing AndAlso OnWindow IsNot Nothing Then
                m_Inspected.Add(frm)
                Dim inspect = OnWindow
                frm.BeginInvoke(Sub()
                                    Try
                                        inspect.Invoke(frm)
                                    Catch ex As Exception
                                        m_WindowError = ex
                                    End Try
                                    If frm.Visible Then frm.Close()
                                End Sub)
                Continue For
            End If
            Dim text = TryCast(textField?.GetValue(frm), String)
            If text Is Nothing Then text = String.Join(vbLf, frm.Controls.OfType(Of TextBox)().Select(Function(t) t.Text))
            Messages.Add(frm.Text & ": " & text)
            Dim buttons = frm.GetType().GetField("msgbox_buttons", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(frm)
            Dim asks = buttons IsNot Nothing AndAlso CType(buttons, MessageBoxButtons) <> MessageBoxButtons.OK
            frm.DialogResult = If(asks, Answer, DialogResult.OK)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        For Each frm In Application.OpenForms.Cast(Of Form)().ToList()
            frm.Close()
        Next
        Window.Dispose()
        NpgsqlConnection.ClearAllPools()
        ServerCommand("drop database " & Database & " with (force)")
    End Sub
End Class

Public Module Workbooks
    ' Writes a workbook under the exact name a job opens, in the working directory: one sheet per name, rows from row 1.
    Public Sub Write(fileName As String, ParamArray sheets As (Name As String, Rows As Object()())())
        Using package As New OfficeOpenXml.ExcelPackage()
            For Each sheet In sheets
                Dim ws = package.Workbook.Worksheets.Add(sheet.Name)
                For r = 0 To sheet.Rows.Length - 1
                    For c = 0 To sheet.Rows(r).Length - 1
                        ws.Cells(r + 1, c + 1).Value = sheet.Rows(r)(c)
                        If TypeOf sheet.Rows(r)(c) Is Date Then ws.Cells(r + 1, c + 1).Style.Numberformat.Format = "dd.mm.yyyy"
                    Next
                Next
            Next
            package.SaveAs(New FileInfo(fileName))
        End Using
    End Sub
End Module

Public Module Rows
    ' A worksheet row of the given width with values at 1-based columns.
    Public Function Row(width As Integer, ParamArray cells As (Column As Integer, Value As Object)()) As Object()
        Dim r(width - 1) As Object
        For Each c In cells
            r(c.Column - 1) = c.Value
        Next
        Return r
    End Function
End Module
