''' <summary>
''' Starts the host with the DMMain plugin and checks that its main tab control has at least 25
''' pages, including waste management, that the plugin is visible, and that a known button shows its
''' caption.
''' </summary>
Public Class StartTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub HostShowsDMMainWithItsTabsAndButtons()
        Dim tabs = f.Plugin.Controls.Find("TabControlMain", True).OfType(Of TabControl)().Single()
        Assert.True(tabs.TabPages.Count >= 25)
        Assert.Contains(tabs.TabPages.Cast(Of TabPage)(), Function(t) t.Text = "Abfallmanagement")
        Assert.True(f.Plugin.Visible)
        Assert.Equal("Abfall Update Beauftragte (DRARALIO)", f.Plugin.Controls.Find("cmdAbfallUpdate", True).Single().Text)
    End Sub
End Class
