''' <summary>
''' Drives the cmdAbfallUpdate button against seeded T_ABM tables. Each test empties and fills the
''' tables through the shared fixture, clicks the button, and then checks what reached
''' T_ABM_EINZELEINGABE, along with the messages and the FInfoLog form.
''' </summary>
Public Class AbfallTests
    Implements IClassFixture(Of Fixture)
    Private ReadOnly f As Fixture

    Public Sub New(fixture As Fixture)
        f = fixture
    End Sub

    ' Answering No to the job's question leaves the data as it is.
    <Fact>
    Public Sub AnsweringNoWritesNothing()
        ' The target table is emptied first, so the Empty check below sees only rows that this
        ' click would write.
        f.Execute("delete from T_ABM_EINZELEINGABE; delete from T_ABM_BereichLiegZuw; insert into T_ABM_BereichLiegZuw (rkv_id, beauftragter) values ('000300', 'Gruber');
insert into t_abm_zuw (rkv_id, jahr, abgeschlossen, zurkvid) values ('000300', 2019, 1, 'Z9');")
        f.Answer = DialogResult.No
        Try
            f.Click("cmdAbfallUpdate")
        Finally
            ' xUnit shares the fixture across every test of the class, so the default Yes answer
            ' is restored even when the click throws.
            f.Answer = DialogResult.Yes
        End Try
        Assert.Empty(f.Values("select 1 from T_ABM_EINZELEINGABE"))
    End Sub

    <Fact>
    Public Sub AbfallUpdateWritesOneSumEntryPerPropertyAndYear()
        f.Execute("delete from T_ABM_EINZELEINGABE; delete from T_ABM_BereichLiegZuw; delete from t_abm_zuw;
insert into T_ABM_BereichLiegZuw (rkv_id, beauftragter) values ('000100', 'Huber'), ('000200', 'Maier');
                   insert into t_abm_zuw (rkv_id, jahr, abgeschlossen, zurkvid) values ('000100', 2019, 1, 'Z1'), ('000100', 2020, 0, 'Z2'), ('000100', 2020, 1, 'Z3');")
        f.Click("cmdAbfallUpdate")
        ' The three t_abm_zuw rows for 000100 collapse to two entries. For 2020, both Z2 (open)
        ' and Z3 (closed) exist, and only Z2's values are expected. Maier has no t_abm_zuw row and
        ' gets no entry.
        Dim rows = f.Query("select rkv_id, jahr, beauftragter, nameeinzeleingabe, unterscheidung, abgeschlossen, zurkvid from T_ABM_EINZELEINGABE order by rkv_id, jahr").Rows
        Assert.Equal(2, rows.Count)
        Assert.Equal({"000100", "2019", "Huber", "Summeneingabe", "Summe", "1", "Z1"}, rows(0).ItemArray.Select(Function(v) v.ToString()))
        Assert.Equal({"000100", "2020", "Huber", "Summeneingabe", "Summe", "0", "Z2"}, rows(1).ItemArray.Select(Function(v) v.ToString()))
        Assert.Contains(f.Messages, Function(m) m.Contains("Update erfolgreich"))
        Dim log = Application.OpenForms.OfType(Of GarlaRen.FInfoLog)().Single()
        Assert.Contains("RKV_ID 000100 Jahr: 2020 Beauftragter: Huber Abgeschlossen: 0 ZURKVID: Z2", log.TextBox1.Text)
    End Sub
End Class
