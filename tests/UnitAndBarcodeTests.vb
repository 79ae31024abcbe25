''' <summary>
''' Checks the danweihuansuan and bianma forms against huansuan and kucun rows, with a fresh Harness
''' per test.
''' </summary>
Public Class UnitAndBarcodeTests
    Implements IDisposable
    Private ReadOnly h As New Harness

    Public Sub Dispose() Implements IDisposable.Dispose
        h.Dispose()
    End Sub

    <Fact>
    Public Sub ListsSavesAndDeletesUnitPairs()
        h.Exec("insert into huansuan values('箱','个',12,2)")
        Dim form = h.Open(Of danweihuansuan)()
        Assert.Equal({"箱|个|12|2"}, Harness.Cells(form.DataGridView1.DataSource))
        form.TextBox1.Text = "吨"
        form.TextBox2.Text = "米"
        form.TextBox3.Text = "500"
        form.TextBox4.Text = "3.5"
        Assert.Equal({"添加成功！"}, Harness.Answer(Sub() form.Button1.PerformClick()))
        ' Adding 吨 to 米 also adds a 米|米|1|3.5 row and empties TextBox1.
        Assert.Equal({"箱|个|12|2", "吨|米|500|3.5", "米|米|1|3.5"}, Harness.Cells(form.DataGridView1.DataSource))
        Assert.Equal("", form.TextBox1.Text)
        form.TextBox1.Text = "吨"
        Assert.Equal({"已经有此单位"}, Harness.Answer(Sub() form.Button1.PerformClick()))
        ' A second 吨 is refused and the row count stays 3.
        Assert.Equal(3, h.Rows("select * from huansuan").Count)
        Assert.Equal({"删除完成"}, Harness.Answer(Sub() form.Button2.PerformClick()))
        ' Button2 removes the 吨 pair but keeps the 米|米 row that came with it.
        Assert.Equal({"箱|个|12|2", "米|米|1|3.5"}, Harness.Cells(form.DataGridView1.DataSource))
    End Sub

    <Fact>
    Public Sub ListsNamesAndBarcodesAndExitCloses()
        h.Exec("insert into kucun(xiangmu,tiaoma) values('钢管','6902'); insert into kucun(xiangmu,tiaoma) values('角钢','6901')")
        Dim form = h.Open(Of bianma)()
        Dim table As DataTable = form.DataGrid1.DataSource
        Assert.Equal({"名称", "条码"}, table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
        ' Rows come out with 6901 first, although 6902 was inserted first.
        Assert.Equal({"角钢|6901", "钢管|6902"}, Harness.Cells(table))
        form.Button1.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ExportsTheBarcodeListToExcel()
        h.Exec("insert into kucun(xiangmu,tiaoma) values('钢管','6902'); insert into kucun(xiangmu,tiaoma) values('角钢',null)")
        Dim form = h.Open(Of bianma)()
        Assert.Empty(Harness.Answer(Sub() form.Button4.PerformClick()))
        ' excel.txt is tab-separated with a header line; the null tiaoma row comes first and ends
        ' in a bare tab.
        Assert.Equal({"名称" & vbTab & "条码", "角钢" & vbTab, "钢管" & vbTab & "6902"}, IO.File.ReadAllLines(IO.Path.Combine(h.Folder, "excel.txt")))
    End Sub
End Class
