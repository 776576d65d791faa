''' <summary>
''' The test seeds three SAP inventory items, writes the inventory workbook with four rows, and
''' checks that known items take the workbook's descriptions and location while the unknown one is
''' reported.
''' </summary>
Public Class InventarTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    <Fact>
    Public Sub InventarSZLUpdatesKnownItemsAndReportsUnknownOnes()
        f.Execute("insert into t_um_inventar_sap (inventarnummer, bezeichnung) values ('INV1', 'alt'), ('INV2', 'alt'), ('INV4', 'alt')")
        Dim header As Object() = {"A", "B", "C", "Ort", "E", "F", "Inventarnummer", "Bezeichnung", "Bezeichnung 2"}
        ' The part of column 4 after "---" becomes ixfms_rkvid, so "Linz---000100-001" gives
        ' "000100-001".
        Workbooks.Write("C:\Temp\RKVView\INVENTARISIERUNG.xlsx", ("Tabelle1", {
            header,
            New Object() {1, 2, 3, "Linz---000100-001", 5, 6, "INV1", "Tisch", "Eiche"},
            New Object() {1, 2, 3, "Wels---000200-002", 5, 6, "INV2", "Stuhl's", "Buche"},
            New Object() {1, 2, 3, "Linz---000100-003", 5, 6, "INV3", "Lampe", "Messing"},
            New Object() {1, 2, 3, "Linz---000100-004", 5, 6, "INV4", "Schluss", "Glas"}}))
        f.Click("Button13")
        Dim rows = f.Query("select inventarnummer, bezeichnung, ""bezeichnung 2"", ixfms_rkvid from t_um_inventar_sap order by inventarnummer").Rows
        Assert.Equal({"INV1", "Tisch", "Eiche", "000100-001"}, rows(0).ItemArray.Select(Function(v) v.ToString()))
        Assert.Equal({"INV2", "Stuhl's", "Buche", "000200-002"}, rows(1).ItemArray.Select(Function(v) v.ToString()))
        Assert.Equal({"INV4", "Schluss", "Glas", "000100-004"}, rows(2).ItemArray.Select(Function(v) v.ToString()))
        ' Zeile counts the header as row 1, so INV3 is row 4. The count of 3 covers INV1, INV2 and
        ' INV4, and the apostrophe in "Stuhl's" is stored as is.
        Assert.Contains(f.Messages, Function(m) m.Contains("Inventargegenstand nicht vorhanden INV3 Zeile:4") AndAlso m.Contains("3 Inventargegenstände geändert"))
        Assert.Contains(f.Messages, Function(m) m.EndsWith("durch"))
    End Sub
End Class
