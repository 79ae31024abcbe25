' Prints a sales receipt for the lines in the xiaoshou table still marked 未打印, then marks them
' printed and clears the sale entry fields. It also fills the unit price box when a unit is chosen
' in ComboBox3. The print handler reads the pending lines and draws one row for each. It sums
' their youhui discounts and only after closing the reader updates and deletes through the same
' connection. It draws header and address values from form fields such as _receiptNo, pdanming and
' pdiming, which it does not set itself. Both unit handlers read the item's stock unit and price
' from kucun by the code in bianhao, then take the huansuan price only when a conversion row
' exists and the chosen unit differs from the stock unit.
Partial Public Class SalesForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to Nothing after each printed receipt, which for a Decimal means 0.
    ''' </summary>
    Private cshishou As Decimal
    Private dayinkong As String
    Private _receiptNo As String
    Private pgonghao As String
    Private pdanming As String
    Private pdiming As String
    Private pdianhming As String
    Private _customerName As String
    Private _grandTotal As String
    Private pshul As String
    Private pjine As String
    ''' <summary>
    ''' Running discount total kept as text; it is reset to "0" before and after each receipt and
    ''' grows by the youhui column of every line read.
    ''' </summary>
    Private prdazhe As String
    Private pguige, _goodsCode, pyanse As String

    Private Sub PrintDocument4_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument4.PrintPage
        Dim font As New Font("宋体", 14)
        Dim fontItem As New Font("宋体", 9)
        prdazhe = "0"
        Dim st As Integer
        ' Y position of the column heading row. Each item draws at st+20 and then st moves down
        ' 25, so items land at 125, 150, 175 and so on. The footer lines are placed relative to
        ' the final st.
        st = 105
        Dim zhuangtai As String
        Dim zhuangt As String
        Dim tot As Integer
        ' Left margin shared by the separator and footer lines.
        tot = 5
        Dim zhucebiao As New ConnectionInfo
        _counter = zhucebiao.tai()
        Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
        myConnection.Open()
        Dim m_Command As New OleDb.OleDbCommand()
        m_Command.Connection = myConnection
        zhuangt = "未打印"
        ' The query text below has no placeholders, so these values do not narrow the selection;
        ' every line whose status is 未打印 is read.
        m_Command.Parameters.Add("@qiant", SqlDbType.VarChar).Value = _counter
        m_Command.Parameters.Add("@cang", SqlDbType.NVarChar).Value = Label1.Text
        m_Command.CommandText = "select huohao,shuliang,yingshou,guige,yanse,youhui from xiaoshou where zhuangtai='" & zhuangt & "'"
        Dim dataread As OleDb.OleDbDataReader
        dataread = m_Command.ExecuteReader
        e.Graphics.DrawString(pdanming & "销售单", font, System.Drawing.Brushes.Black, 35, 10)
        e.Graphics.DrawString("单号： " & _receiptNo, font, System.Drawing.Brushes.Black, 10, 33)
        e.Graphics.DrawString("时间： " & Now.ToString(), font, System.Drawing.Brushes.Black, 10, 55)
        e.Graphics.DrawString("==========================================", font, System.Drawing.Brushes.Black, tot, 75)
        e.Graphics.DrawString("货号", fontItem, System.Drawing.Brushes.Black, 5, 105)
        e.Graphics.DrawString("尺码", fontItem, System.Drawing.Brushes.Black, 70, 105)
        e.Graphics.DrawString("颜色", fontItem, System.Drawing.Brushes.Black, 120, 105)
        e.Graphics.DrawString("数量", fontItem, System.Drawing.Brushes.Black, 170, 105)
        e.Graphics.DrawString("金额", fontItem, System.Drawing.Brushes.Black, 220, 105)
        Do While dataread.Read
            _goodsCode = dataread.Item(0)
            pshul = FormatNumber(dataread.Item(1), 2)
            pjine = FormatNumber(dataread.Item(2), 2)
            pguige = dataread.Item(3)
            pyanse = dataread.Item(4)
            ' CDec on the text total plus the formatted discount adds numerically and stores the
            ' sum back as text: discounts 1.50 and 2.00 leave "3.5".
            prdazhe = CDec(prdazhe) + FormatNumber(dataread.Item(5), 2)
            e.Graphics.DrawString(_goodsCode, fontItem, System.Drawing.Brushes.Black, 5, st + 20)
            e.Graphics.DrawString(pguige, fontItem, System.Drawing.Brushes.Black, 70, st + 20)
            e.Graphics.DrawString(pyanse, fontItem, System.Drawing.Brushes.Black, 120, st + 20)
            e.Graphics.DrawString(pshul, fontItem, System.Drawing.Brushes.Black, 170, st + 20)
            e.Graphics.DrawString(pjine, fontItem, System.Drawing.Brushes.Black, 220, st + 20)
            st = st + 25
        Loop
        ' The reader must be closed before the same connection runs the update and delete below,
        ' since an open reader blocks other commands on it.
        dataread.Close()
        ' The printed total is the on-screen value in Label7, not a sum of the rows drawn above.
        _grandTotal = Label7.Text
        _customerName = _creditCustomer
        e.Graphics.DrawString("-----------------------------------------------------------", font, System.Drawing.Brushes.Black, 10, st + 20)
        ' The discount text is added only when the summed youhui is above zero.
        If CDec(prdazhe) > 0 Then
            e.Graphics.DrawString("总计：" & _grandTotal & " ,已优惠：" & prdazhe, fontItem, System.Drawing.Brushes.Black, tot, st + 40)
        Else
            e.Graphics.DrawString("总计：" & _grandTotal, fontItem, System.Drawing.Brushes.Black, tot, st + 40)
        End If

        ' With TextBox1 filled, a points line takes st+60 and address and phone follow at +80 and
        ' +100. Otherwise they move down to +120 and +140, leaving that space blank.
        If TextBox1.Text <> "" Then
            e.Graphics.DrawString("本次积分：" & pjifen & " 总积分：" & pzongjifen, fontItem, System.Drawing.Brushes.Black, tot, st + 60)
            e.Graphics.DrawString("地址：" & pdiming, fontItem, System.Drawing.Brushes.Black, tot, st + 80)
            e.Graphics.DrawString("电话：" & pdianhming, fontItem, System.Drawing.Brushes.Black, tot, st + 100)
        Else
            e.Graphics.DrawString("地址：" & pdiming, fontItem, System.Drawing.Brushes.Black, tot, st + 120)
            e.Graphics.DrawString("电话：" & pdianhming, fontItem, System.Drawing.Brushes.Black, tot, st + 140)
        End If


        pgonghao = zhucebiao.name()
        ' A lone dot 50 units below the cashier line is the lowest thing drawn on the page.
        dayinkong = "."
        e.Graphics.DrawString("前台收银：" & pgonghao, fontItem, System.Drawing.Brushes.Black, tot, st + 160)
        e.Graphics.DrawString(dayinkong, fontItem, System.Drawing.Brushes.Black, tot, st + 210)


        zhuangtai = "已打印"
        ' The WHERE matches on status alone, so any line marked 未打印 when this runs is set to 已打印,
        ' including one that appeared after the read.
        m_Command.CommandText = "update xiaoshou set zhuangtai='" & zhuangtai & "' where zhuangtai='" & zhuangt & "'"
        m_Command.ExecuteNonQuery()

        _counter = zhucebiao.tai()
        Dim myDataSet As New DataSet
        Dim zhexian As New OleDb.OleDbCommand
        zhexian.Connection = myConnection
        zhexian.Parameters.Add("@ztc", SqlDbType.NVarChar).Value = "未打印"
        zhexian.Parameters.Add("@cangc", SqlDbType.NVarChar).Value = Label1.Text
        zhexian.Parameters.Add("@qiantc", SqlDbType.VarChar).Value = _counter
        ' Runs after the update, so it removes only lines still marked 未打印 at this moment; like
        ' the select, its text references none of its parameters.
        zhexian.CommandText = "delete from xiaoshou where zhuangtai='" & zhuangt & "'"
        zhexian.ExecuteNonQuery()
        ' Setting the grid's source to Nothing empties the pending-line grid. The fields below go
        ' back to quantity 1, an empty price box and a running total of 0.
        myDataSet = Nothing
        DataGridView1.DataSource = myDataSet
        prdazhe = "0"
        shuliang.Text = "1"
        danjia.Text = ""
        bianhao.Text = ""
        cshishou = Nothing
        count = 0
        Label12.Text = ""
        Label3.Text = ""
        Label7.Text = "0"
        leibie.Text = ""
        Label19.Text = "0"
        myConnection.Close()
        myConnection.Dispose()
        ' Points values and their labels are cleared so the next receipt does not reuse them.
        TextBox1.Text = ""
        Label23.Visible = False
        Label24.Visible = False
        pjifen = ""
        pzongjifen = ""
        ' Focus returns to the item code box ready for the next sale.
        bianhao.Focus()
    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Try
            Dim zhucebiao As New ConnectionInfo
            _counter = zhucebiao.tai()
            Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
            myConnection.Open()
            Dim sjt As OleDb.OleDbDataReader
            Dim zhe As OleDb.OleDbDataReader
            Dim mu As OleDb.OleDbCommand
            mu = New OleDb.OleDbCommand()
            mu.Connection = myConnection
            Dim pxiao As String
            ' Trimmed unit chosen by the user, compared later with the item's stock unit.
            pxiao = Trim(ComboBox3.Text)
            Dim bz As Integer
            mu.Parameters.Add("@xiao", SqlDbType.NVarChar).Value = pxiao
            Dim pdana As String
            Dim shjd As Decimal
            Dim dj, rj As Decimal
            mu.CommandText = "select danwei,shoujia from kucun where bianhao=?"
            ' OleDb binds ? by position, and @bh is inserted ahead of @xiao, so the single ? in
            ' the kucun query takes bianhao.Text.
            mu.Parameters.Insert(0, New OleDb.OleDbParameter("@bh", bianhao.Text))
            Dim shjread As OleDb.OleDbDataReader
            shjread = mu.ExecuteReader
            ' If several kucun rows match, the last one wins; with none, pdana and shjd keep their
            ' defaults.
            Do While shjread.Read
                pdana = shjread.Item(0)
                shjd = shjread.Item(1)
            Loop
            shjread.Close()
            ' Removing @bh and appending @dana leaves @xiao then @dana, matching xiaodanwei=? and
            ' danwei=? in both huansuan queries.
            mu.Parameters.RemoveAt(0)
            mu.Parameters.Add("@dana", SqlDbType.NChar).Value = pdana
            mu.CommandText = "select count(danwei) from huansuan where xiaodanwei=? and danwei=?"
            zhe = mu.ExecuteReader
            zhe.Read()
            bz = zhe.Item(0)
            zhe.Close()
            ' Example: stock unit box, ComboBox3 showing piece, and a huansuan row for that pair
            ' gives huansuan.danjia. Choosing box itself, or a unit with no row, falls back to
            ' kucun.shoujia.
            If bz > 0 And pdana <> pxiao Then
                mu.CommandText = "select shuzhi,danjia from huansuan where xiaodanwei=? and danwei=?"
                sjt = mu.ExecuteReader
                Do While sjt.Read
                    dj = sjt.Item(0)
                    rj = sjt.Item(1)
                Loop
                sjt.Close()
                danjia.Text = rj
            Else
                danjia.Text = shjd
            End If
            myConnection.Close()
        Catch ex As Exception
            ' Any failure in the lookup blanks the price box; focus still moves to it afterwards.
            danjia.Text = ""
        End Try
        danjia.Focus()
    End Sub
    ''' <summary>
    ''' Repeats the selection handler's lookup when Enter is pressed in the box, so the two handlers
    ''' must be changed together.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Only Enter (character 13) triggers the lookup; other keys reach the box unchanged.
        If e.KeyChar = Chr(13) Then
            Try
                Dim zhucebiao As New ConnectionInfo
                _counter = zhucebiao.tai()
                Dim myConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
                myConnection.Open()
                Dim sjt As OleDb.OleDbDataReader
                Dim zhe As OleDb.OleDbDataReader
                Dim mu As OleDb.OleDbCommand
                mu = New OleDb.OleDbCommand()
                mu.Connection = myConnection
                Dim pxiao As String
                pxiao = Trim(ComboBox3.Text)
                Dim bz As Integer
                mu.Parameters.Add("@xiao", SqlDbType.NVarChar).Value = pxiao
                Dim pdana As String
                Dim shjd As Decimal
                Dim dj, rj As Decimal
                mu.CommandText = "select danwei,shoujia from kucun where bianhao=?"
                mu.Parameters.Insert(0, New OleDb.OleDbParameter("@bh", bianhao.Text))
                Dim shjread As OleDb.OleDbDataReader
                shjread = mu.ExecuteReader
                Do While shjread.Read
                    pdana = shjread.Item(0)
                    shjd = shjread.Item(1)
                Loop
                shjread.Close()
                mu.Parameters.RemoveAt(0)
                mu.Parameters.Add("@dana", SqlDbType.NChar).Value = pdana
                mu.CommandText = "select count(danwei) from huansuan where xiaodanwei=? and danwei=?"
                zhe = mu.ExecuteReader
                zhe.Read()
                bz = zhe.Item(0)
                zhe.Close()
                If bz > 0 And pdana <> pxiao Then
                    mu.CommandText = "select shuzhi,danjia from huansuan where xiaodanwei=? and danwei=?"
                    sjt = mu.ExecuteReader
                    Do While sjt.Read
                        dj = sjt.Item(0)
                        rj = sjt.Item(1)
                    Loop
                    sjt.Close()
                    danjia.Text = rj
                Else
                    danjia.Text = shjd
                End If
                myConnection.Close()
            Catch ex As Exception
                danjia.Text = ""
            End Try
            danjia.Focus()
        End If
    End Sub

End Class
