''' <summary>
''' Runs the jiagetiaozheng, yingfukuan and TransferQueryForm forms against fuzhuang.db after
''' StartSqlServer. Each test checks them through that database's rows and the formatted grid cells.
''' Non-numeric input is expected to raise no message and change nothing.
''' </summary>
Public Class SqlServerFormTests
    Implements IDisposable
    Private ReadOnly h As New Harness

    Public Sub New()
        h.StartSqlServer()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        h.Dispose()
    End Sub

    <Fact>
    Public Sub PurchasePriceOnlyForSaAndSalePrice()
        h.Exec("insert into kucun(bianhao,danjia,shoujia) values('6901',15,25)", "fuzhuang.db")
        Dim form = h.Open(Of jiagetiaozheng)()
        form.TextBox1.Text = "6901"
        form.TextBox3.Text = "12.5"
        ' Before the name setting is sa, Button1 shows nothing and danjia stays 15.
        Assert.Empty(Harness.Answer(Sub() form.Button1.PerformClick()))
        Assert.Equal({"15|25"}, h.Rows("select danjia,shoujia from kucun", "fuzhuang.db"))
        h.Setting("name", "sa")
        form.TextBox3.Text = "abc"
        form.TextBox4.Text = "abc"
        ' Even as sa, abc in either box is turned away silently by both buttons.
        Assert.Empty(Harness.Answer(Sub() form.Button1.PerformClick()))
        Assert.Empty(Harness.Answer(Sub() form.Button2.PerformClick()))
        form.TextBox3.Text = "12.5"
        Assert.Equal({"修改成功!"}, Harness.Answer(Sub() form.Button1.PerformClick()))
        form.TextBox4.Text = "30"
        Assert.Equal({"修改成功!"}, Harness.Answer(Sub() form.Button2.PerformClick()))
        ' Button1 wrote danjia and Button2 wrote shoujia, giving 12.5|30.
        Assert.Equal({"12.5|30"}, h.Rows("select danjia,shoujia from kucun", "fuzhuang.db"))
    End Sub

    <Fact>
    Public Sub PayablesOpenQueryAddReduceAndDelete()
        h.Exec("insert into yingfu values('2026-12-01 10:00:00','钢厂',1234.5); insert into yingfu values('2026-12-02 10:00:00','水泥厂',-200); insert into yingfu values('2026-12-03 10:00:00','钢厂',100)", "fuzhuang.db")
        Dim form = h.Open(Of yingfukuan)()
        ' ComboBox1 lists each danwei once, 水泥厂 before 钢厂.
        Assert.Equal({"水泥厂", "钢厂"}, CType(form.ComboBox1.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        Assert.Equal({"钢厂|1,234.50", "水泥厂|-200.00", "钢厂|100.00"}, Harness.Cells(form.DataGrid1.DataSource))
        ' The label sums every row, 1234.5 - 200 + 100 = 1134.5, shown with a thousands separator
        ' and two decimals.
        Assert.Equal("1,134.50 元", form.Label5.Text)
        form.ComboBox1.Text = "钢厂"
        Harness.Answer(Sub() form.Button4.PerformClick())
        Assert.Equal({"2026-12-01 10:00:00|钢厂|1,234.50", "2026-12-03 10:00:00|钢厂|100.00"}, Harness.Cells(form.DataGrid1.DataSource))
        ' Filtering on 钢厂 adds the time column and sums only its rows: 1234.5 + 100 = 1334.5.
        Assert.Equal("1,334.50 元", form.Label5.Text)
        form.TextBox4.Text = "abc"
        Assert.Empty(Harness.Answer(Sub() form.Button6.PerformClick()))
        Assert.Empty(Harness.Answer(Sub() form.Button1.PerformClick()))
        form.TextBox4.Text = "500"
        Assert.Equal({"修改完成!"}, Harness.Answer(Sub() form.Button6.PerformClick()))
        form.TextBox4.Text = "300"
        Assert.Equal({"修改完成!"}, Harness.Answer(Sub() form.Button1.PerformClick()))
        ' Button6 stores the amount as entered and Button1 stores it negated.
        Assert.Equal({"500", "-300"}, h.Rows("select [money] from yingfu where shijian > '2026-12-04'", "fuzhuang.db"))
        Harness.Answer(Sub() form.Button4.PerformClick())
        ' 1334.5 + 500 - 300 = 1534.5.
        Assert.Equal("1,534.50 元", form.Label5.Text)
        Assert.Equal({"删除完成!"}, Harness.Answer(Sub() form.Button2.PerformClick()))
        ' Button2 removes every 钢厂 row, the two new ones included.
        Assert.Equal({"水泥厂"}, h.Rows("select danwei from yingfu", "fuzhuang.db"))
    End Sub

    <Fact>
    Public Sub EmptyPayablesShowAZeroTotal()
        Dim form As yingfukuan = Nothing
        Assert.Empty(Harness.Answer(Sub() form = h.Open(Of yingfukuan)()))
        ' No rows yields 0.00 元 and no message box on opening.
        Assert.Equal("0.00 元", form.Label5.Text)
    End Sub

    <Fact>
    Public Sub TransfersBetweenTwoDatesInWholeDays()
        h.Exec("insert into tiaohuo values('2026-12-04 23:59:00','A0',1,10,'调入','01','02');" &
               "insert into tiaohuo values('2026-12-05 00:00:00','A4',4,40,'调入','01','02');" &
               "insert into tiaohuo values('2026-12-05 00:00:30','A1',3,1234.5,'调入','01','02');" &
               "insert into tiaohuo values('2026-12-07 23:59:00','A2',2,20,'调出','01','03');" &
               "insert into tiaohuo values('2026-12-08 00:00:30','A3',1,10,'调入','01','02')", "fuzhuang.db")
        Dim form = h.Open(Of TransferQueryForm)()
        form.DateTimePicker1.Value = New Date(2026, 12, 5, 15, 0, 0)
        form.DateTimePicker2.Value = New Date(2026, 12, 7, 9, 0, 0)
        ' The pickers carry afternoon and morning times, yet the result spans both whole days:
        ' midnight on the first day is in, a minute before it is out, 23:59 on the last day is in,
        ' and 30 seconds past its end is out.
        form.Button1.PerformClick()
        Dim table = CType(form.DataGrid1.DataSource, DataSet).Tables("tiaohuo")
        Assert.Equal("时间", table.Columns(0).ColumnName)
        ' Quantities show two decimals and money a thousands separator.
        Assert.Equal({"2026-12-05 00:00:00|A4|4.00|40.00|调入|01|02", "2026-12-05 00:00:30|A1|3.00|1,234.50|调入|01|02", "2026-12-07 23:59:00|A2|2.00|20.00|调出|01|03"}, Harness.Cells(table))
    End Sub
End Class
