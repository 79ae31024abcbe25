Imports System.Data.OleDb
''' <summary>
''' Lists the goods whose barcode contains the text the sales screen left in Module1.spbianhao.
''' </summary>
Public Class shangpin

    Private Sub shangpin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myconnect As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
        myconnect.Open()
        Dim myadapter As New OleDbDataAdapter
        myadapter.SelectCommand = New OleDbCommand
        myadapter.SelectCommand.Connection = myconnect
        ' Wrapping spbianhao in % on both sides makes LIKE match any barcode that contains it
        ' anywhere, so a partial code such as 123 finds both 0123 and 1234.
        myadapter.SelectCommand.Parameters.AddWithValue("@stt", "%" & spbianhao & "%")
        myadapter.SelectCommand.CommandText = "select tiaoma as 条码,xiangmu as 商品名称,shoujia as 单价 from kucun where tiaoma LIKE @stt order by tiaoma"
        Dim myds As New DataSet
        myadapter.Fill(myds, "kucun")
        ' The grid shows the filled table directly, so its column headers are the aliases given in
        ' the query.
        DataGridView1.DataSource = myds.Tables("kucun")
        myconnect.Close()
    End Sub
End Class
