' Records one sale when a row in the product grid is double-clicked, and resets the pending sale
' list when the form loads. The double-click handler reads the row's barcode and checks that it
' exists in kucun. It picks a wholesale or retail price and applies a typed price, a member-card
' discount or a manual percentage. It then inserts a xiaoshou sale row, lowers quantity and values
' in kucun, and adds a huizong summary row. Every query binds its values through SetParameters,
' whose argument order must match the ? placeholders. The load handler marks all 未打印 sales as 已打印,
' so the grid shown after each sale starts from an empty set.
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class SalesForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' The whole sale runs inside three nested Try blocks. The outer catch shows the exception. The
    ''' middle one clears the item fields and reports bad item data. The inner one shows the
    ''' exception from the write phase and leaves the form's inputs as they were.
    ''' </summary>
    Private Sub DataGridView2_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        Dim xh As String '获得点中的行
        ' xh is the barcode from the clicked row's first cell. It fills every tiaoma=? condition
        ' and is stored as haoma in xiaoshou and as bianhao in huizong.
        xh = DataGridView2.Rows(e.RowIndex).Cells(0).Value.ToString

        Dim zhucebiao As New ConnectionInfo
        ' _counter holds the till value from ConnectionInfo.tai and is later saved in the qiantai
        ' column.
        Me._counter = zhucebiao.tai()
        Dim sqlconnection1 As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
        sqlconnection1.Open()
        Dim myCommand As New System.Data.OleDb.OleDbCommand
        myCommand.Connection = sqlconnection1
        Try
            Dim shou As Integer
            myCommand.Parameters.Add("@your", SqlDbType.NVarChar).Value = xh
            myCommand.Parameters.Add("@cangr", SqlDbType.NVarChar).Value = Label1.Text
            ' Counting matching kucun rows first means an unknown barcode stops with a message
            ' before any price lookup or write.
            myCommand.CommandText = "select count(bianhao) from kucun where tiaoma=?"
            SetParameters(myCommand, xh)
            Dim countreader As System.Data.OleDb.OleDbDataReader
            countreader = myCommand.ExecuteReader
            countreader.Read()
            shou = countreader.Item(0)
            countreader.Close()
            If shou = 0 Then
                MessageBox.Show("请选择正确条码")
                sqlconnection1.Close()
                Exit Sub
            End If

            Dim myDataAdapter As System.Data.OleDb.OleDbDataAdapter

            myDataAdapter = New System.Data.OleDb.OleDbDataAdapter
            myDataAdapter.SelectCommand = New System.Data.OleDb.OleDbCommand
            myDataAdapter.SelectCommand.Connection = sqlconnection1

            myCommand.CommandText = "select dayin from ziliao"
            SetParameters(myCommand)
            Dim dayinreader As System.Data.OleDb.OleDbDataReader
            Dim dayins As String
            dayinreader = myCommand.ExecuteReader
            If dayinreader.Read Then
                dayins = dayinreader.Item(0)

            End If
            dayinreader.Close()
            count = count + 1
            Dim shou1 As Integer
            For shou1 = 0 To 1000
                shou1 = shou1 + 1
            Next

            ' The first selected column is the price: pifa when ComboBox2 reads 批发, shoujia
            ' otherwise. The other ten columns keep the same order in both queries, which the
            ' Item(n) reads below depend on.
            If Trim(ComboBox2.Text) = "批发" Then
                myCommand.CommandText = "select pifa,shuliang,xiangmu,money,danwei,danjia,leibie,guige,yanse,bianhao,pinpai from kucun where tiaoma=?"
            Else
                myCommand.CommandText = "select shoujia,shuliang,xiangmu,money,danwei,danjia,leibie,guige,yanse,bianhao,pinpai from kucun where tiaoma=?"
            End If
            SetParameters(myCommand, xh)
            Dim xiangmu As String '项目名称
            Dim danwei As String
            Dim spleibie As String
            Dim guige As String
            Dim yanse As String
            Dim huohao As String
            Dim pinpai As String
            Dim pricereader As System.Data.OleDb.OleDbDataReader
            Try
                pricereader = myCommand.ExecuteReader
                ' If several kucun rows share the barcode, the values left are those of the last
                ' row read.
                While pricereader.Read
                    ' _unitPrice, kushu, kumoney and kudan are form fields that outlive this call.
                    ' The middle catch zeroes them when a read or conversion fails.
                    Me._unitPrice = pricereader.Item(0)
                    Me.kushu = pricereader.Item(1)
                    xiangmu = pricereader.Item(2)
                    Me.kumoney = pricereader.Item(3)
                    danwei = pricereader.Item(4)
                    Me.kudan = pricereader.Item(5)
                    spleibie = pricereader.Item(6)
                    guige = pricereader.Item(7)
                    yanse = pricereader.Item(8)
                    huohao = pricereader.Item(9)
                    pinpai = pricereader.Item(10)


                End While
                pricereader.Close()
                Label12.Text = xiangmu
                leibie.Text = spleibie
                Me.linshidj = _unitPrice
                Label4.Text = huohao
                Label3.Text = danwei



                ' danj is the charged price, the one danjia shows, to one decimal: 12.6 stays 12.6.
                Dim danj As Decimal
                ' An empty price box means the looked-up price is charged and also shown in the
                ' box. Otherwise the typed price, for example from MenuItem4, is charged.
                If danjia.Text = "" Then
                    danjia.Text = Math.Round(_unitPrice, 1)
                    danj = Math.Round(_unitPrice, 1)
                Else
                    danj = Math.Round(CType(danjia.Text, Decimal), 1)
                End If

                Dim jibie As String
                jibie = zhucebiao.jibie
                ' Card prices apply only when ConnectionInfo.jibie is 是, and they replace a typed
                ' price. With _unitPrice 40, 白金卡 gives 32, 金卡 34, 银卡 36 and 普通卡 38. Any other
                ' Label17 text keeps danj as set above.
                If Trim(jibie) = "是" Then
                    If Trim(Label17.Text) = "白金卡" Then
                        danjia.Text = Math.Round(_unitPrice * 80 / 100, 1)
                        danj = Math.Round(_unitPrice * 80 / 100, 1)
                    ElseIf Trim(Label17.Text) = "金卡" Then
                        danjia.Text = Math.Round(_unitPrice * 85 / 100, 1)
                        danj = Math.Round(_unitPrice * 85 / 100, 1)
                    ElseIf Trim(Label17.Text) = "银卡" Then
                        danjia.Text = Math.Round(_unitPrice * 90 / 100, 1)
                        danj = Math.Round(_unitPrice * 90 / 100, 1)
                    ElseIf Trim(Label17.Text) = "普通卡" Then
                        danjia.Text = Math.Round(_unitPrice * 95 / 100, 1)
                        danj = Math.Round(_unitPrice * 95 / 100, 1)
                    End If
                End If
                ' A manual percentage in Label29 runs last and overrides both the typed price and
                ' the card price. With 37 at 90 it gives 33.3.
                If Not Label29.Text = "" Then
                    ' This rounds to two decimals, unlike the one-decimal prices above. CInt fails
                    ' on text that is not a number, and the middle catch then shows the bad-data
                    ' message.
                    danjia.Text = Math.Round(_unitPrice * CInt(Label29.Text) / 100, 2)
                    danj = Math.Round(_unitPrice * CInt(Label29.Text) / 100, 2)
                End If

                Dim danxsou As String
                ' Line total at the charged price. With danj 13 and quantity 2.5 it is 32.5.
                danxsou = Math.Round(danj * CDec(shuliang.Text), 1)


                ' jilushu rises by two per completed sale, here and again below. The load handler
                ' sets it back to 0.
                jilushu = jilushu + 1
                Try
                    myCommand.Parameters.Add("@your", SqlDbType.NVarChar).Value = xh
                    myCommand.Parameters.Add("@cangr", SqlDbType.NVarChar).Value = Label1.Text
                    Dim youk As Decimal
                    Dim youm As Decimal
                    Dim jinjia As Decimal
                    Dim kudc As Decimal
                    Dim gouhuos As Decimal

                    ' Label7 keeps a running total by adding each line total to its current text,
                    ' so it must already hold a number. Label7 "20" plus a line of 32.5 gives
                    ' 52.5.
                    yingshou.Text = Math.Round(danj * CDec(shuliang.Text), 1)
                    Dim yingsh As String
                    yingsh = Math.Round(danj * CDec(shuliang.Text), 1)
                    Label7.Text = Math.Round(danj * CDec(shuliang.Text) + CDec(Label7.Text), 1)
                    Dim zhiban As String
                    zhiban = zhucebiao.name
                    Me._counter = zhucebiao.tai
                    jilushu = jilushu + 1

                    Dim shouhuo As String
                    shouhuo = zhucebiao.shouhuo
                    Dim yingyeyuan As String
                    ' The salesperson is asked for only when shouhuo is yes. Otherwise yingyeyuan
                    ' stays Nothing and is stored as an empty string.
                    If Trim(shouhuo) = "yes" Then

                        ' InputBox returns an empty string on Cancel, which is stored as it is.
                        yingyeyuan = InputBox("请输入销售员编号连续按回车键结账", "输入提示", "", 300, 100)
                    End If
                    Dim jianjia As String '代表你销售时的真实的价格，连在一起的
                    ' jianjia is the charged price as text. It is stored as xiaoshou.danjia and
                    ' huizong.shoujia.
                    jianjia = danj
                    Dim zhuangtai As String
                    zhuangtai = "未打印"
                    Dim fangshi As String
                    fangshi = "01"

                    Dim youhui As Decimal
                    ' youhui is the line discount, list price minus charged price times quantity.
                    ' With _unitPrice 40, danj 32 and quantity 2 it is 16. Against cost kudan 25,
                    ' chengben is 50 and maoli is 64 - 50 = 14.
                    youhui = _unitPrice * CDec(shuliang.Text) - danj * CDec(shuliang.Text)
                    youhui = Math.Round(youhui, 1)
                    Dim chengben As Decimal
                    Dim maoli As Decimal
                    maoli = danj * CDec(shuliang.Text) - kudan * CDec(shuliang.Text)
                    chengben = kudan * CDec(shuliang.Text)
                    ' The sale time is written into the SQL text as a Jet #date# literal. The
                    ' other 23 columns are ? placeholders, filled in the order SetParameters
                    ' receives its values.
                    myCommand.CommandText = "insert into xiaoshou(shijian,xiangmu,haoma,shuliang,danjia,yingshou,[money],chengben,zhiban,zhuangtai,guige,cangku,leibie,danwei,youhui,qiantai,jinjia,maoli,yingyeyuan,yanse,kehu,fangshi,huohao,pinpai)values(#" & Convert.ToDateTime(Now.ToString) & "#,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    ' By position, fangshi "01" fills cangku, kehu and fangshi, _counter fills
                    ' qiantai and kudan fills jinjia. The 未打印 status puts the new row into the
                    ' grid query below.
                    SetParameters(myCommand, xiangmu, xh, shuliang.Text, jianjia, danxsou, yingsh, CStr(chengben), zhiban, zhuangtai, guige, fangshi, spleibie, danwei, CStr(youhui), _counter, CStr(kudan), CStr(maoli), yingyeyuan, yanse, fangshi, fangshi, huohao, pinpai)
                    myCommand.ExecuteNonQuery()
                    '数量更新
                    Dim youkucm As Decimal
                    ' Stock is read again after the sale insert, so the update uses the quantity
                    ' on hand and the kucun danjia column as purchase price.
                    myCommand.CommandText = "select shuliang,money,danjia,shoujiamoney,shoujia from kucun where tiaoma =?"
                    SetParameters(myCommand, xh)
                    Dim stockreader As System.Data.OleDb.OleDbDataReader
                    stockreader = myCommand.ExecuteReader
                    While stockreader.Read
                        youkucm = stockreader.Item(0)
                        youm = stockreader.Item(1)
                        jinjia = stockreader.Item(2)
                        gouhuos = stockreader.Item(3)
                        kudc = stockreader.Item(4)
                    End While
                    stockreader.Close()

                    ' This local shadows the field and keeps the decimals: 10 - 2.5 leaves 7.5.
                    Dim kushu As Decimal '更新后的库存数量
                    kushu = youkucm - CDec(shuliang.Text)
                    ' youk values the remaining stock at the charged price and kumoney at the
                    ' purchase price. With 10 on hand, 2.5 sold, danj 13 and jinjia 8, they are
                    ' 97.5 and 60.
                    youk = (youkucm - CDec(shuliang.Text)) * danj
                    Dim kumoney As Decimal
                    kumoney = (youkucm - CDec(shuliang.Text)) * jinjia
                    myCommand.CommandText = "update kucun set shuliang=?,[money]=?,shoujiamoney=? where tiaoma =?"
                    ' The values follow the SET order, then the barcode for the WHERE condition.
                    SetParameters(myCommand, CStr(kushu), CStr(kumoney), CStr(youk), xh)
                    myCommand.ExecuteNonQuery()


                    Dim caigoujin As Integer '代表采购价格
                    Dim jinjiadan As String
                    ' The huizong row records a sale only: caigoushu, caigoujin and danjia get 0,
                    ' and jinjiacaigou gets " 0".
                    jinjiadan = " 0"
                    caigoujin = 0
                    Dim jinjiaxiaoshou As Decimal
                    ' FormatNumber gives two-decimal text that is turned back into Decimal. With
                    ' 2.5 sold at 8 this is 20.
                    jinjiaxiaoshou = FormatNumber(CDec(shuliang.Text) * jinjia, 2)
                    myCommand.CommandText = "insert into huizong(shijian,guige,xiangmu,bianhao,caigoushu,caigoujin,danwei,danjia,xiaoshoujin,shoujia,xiaoshoushu,yushuliang,[money],yumoney,leibie,cangku,yanse,jinjiacaigou,jinjiaxiaoshou) values (#" & Convert.ToDateTime(Now.ToString) & "#,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    ' Here [money] gets the remaining value at purchase price and yumoney gets it
                    ' at the charged price. yushuliang gets the remaining quantity.
                    SetParameters(myCommand, guige, xiangmu, xh, CStr(caigoujin), CStr(caigoujin), danwei, CStr(caigoujin), danxsou, jianjia, shuliang.Text, CStr(kushu), CStr(kumoney), CStr(youk), spleibie, fangshi, yanse, jinjiadan, CStr(jinjiaxiaoshou))
                    myCommand.ExecuteNonQuery()


                    Dim dshy As DataSet
                    dshy = New DataSet
                    myDataAdapter.SelectCommand.Parameters.Add("@zt", SqlDbType.NChar).Value = zhuangtai
                    myDataAdapter.SelectCommand.Parameters.Add("@qiantai", SqlDbType.VarChar).Value = Me._counter
                    myDataAdapter.SelectCommand.Parameters.Add("@cang", SqlDbType.NChar).Value = Trim(Label1.Text)
                    ' The grid lists every xiaoshou row still marked 未打印, with display aliases as
                    ' column headers.
                    myDataAdapter.SelectCommand.CommandText = "select haoma as 条码,xiangmu as 商品名称,shuliang as 数量,yingshou as 金额,huohao as 货号 from xiaoshou where zhuangtai='" & zhuangtai & "'"
                    myDataAdapter.Fill(dshy, "xiaoshou")
                    Me.DataGridView1.DataSource = dshy.Tables("xiaoshou")
                    ' Label19 accumulates the discount. VB converts its text to Double before
                    ' adding, so "5" plus a discount of 16 shows 21.
                    Me.Label19.Text = Convert.ToDouble((_unitPrice * CDec(shuliang.Text)) - (danj * CDec(shuliang.Text))) + (Me.Label19.Text)
                    ' The connection is closed before the stock warning box, so a pending message
                    ' box holds no database connection open.
                    sqlconnection1.Close()
                    sqlconnection1.Dispose()
                    Dim zhi As String, jinggao As Integer
                    jinggao = zhucebiao.baojing
                    zhi = "库存数量还剩：" & kushu
                    ' Warns when the remaining stock is at or below the baojing threshold.
                    If kushu <= jinggao Then
                        MessageBox.Show(zhi)
                    End If
                    ' Clearing and focusing bianhao readies the form for the next scan.
                    bianhao.Text = ""
                    bianhao.Focus()
                Catch error2 As Exception
                    MessageBox.Show(error2.ToString)
                    sqlconnection1.Close()
                    Exit Sub
                End Try
                ' These run only after a successful write, so a manual percentage or typed price
                ' applies to one sale. Quantity returns to 1.
                Me.Label29.Text = ""
                Me.danjia.Text = ""
                shuliang.Text = "1"
                bianhao.Focus()

            Catch error1 As Exception
                ' Clearing the item fields means a failed lookup leaves no values from a previous
                ' item on the form.
                _unitPrice = 0
                kushu = 0
                _itemTitle = ""
                Label12.Text = ""
                danjia.Text = ""
                leibie.Text = ""
                kumoney = 0
                kudan = 0
                MessageBox.Show("此商品数据有错误！")
                sqlconnection1.Close()
                Exit Sub
            End Try

            pricereader.Close()
            bianhao.Focus()
            sqlconnection1.Close()
        Catch error3 As Exception
            MessageBox.Show(error3.ToString)
        End Try
        sqlconnection1.Close()
        ' The early Exit Sub returns above skip this reset of Module1.sptiaoma.
        Module1.sptiaoma = ""
    End Sub

    ''' <summary>
    ''' Each call clears the collection and adds one parameter per value. OleDb binds ? placeholders
    ''' by position, so the name "?" is irrelevant and the values must come in placeholder order. A
    ''' Nothing value becomes an empty string, and a call with no values leaves no parameters.
    ''' </summary>
    Private Sub SetParameters(ByVal command As OleDbCommand, ByVal ParamArray values() As String)
        command.Parameters.Clear()
        For Each v As String In values
            command.Parameters.AddWithValue("?", If(v, String.Empty))
        Next
    End Sub


    ''' <summary>
    ''' Manual sale price, as typed. Cancel, a blank or text that is not a number keeps the price
    ''' box as it was.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim dj As String
        Dim zhi As String
        Dim shus As String
        shus = "输入实际销售价格后按回车键，然后收入编号按回车键"
        zhi = "输入提示框！"
        dj = InputBox(shus, zhi, "", 300, 100)
        If Not IsNumeric(dj) Then Me.bianhao.Focus() : Exit Sub
        ' The price is stored as typed. The double-click handler rounds it to one decimal when
        ' charging, unless a card or percentage price replaces it.
        Me.danjia.Text = dj
        Me.bianhao.Focus()
    End Sub

    Private Sub xiaoshou_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bianhao.Focus()
        Dim zhucebiao As New ConnectionInfo
        ' Like the double-click handler, this opens its own connection and closes it before
        ' returning.
        Me._counter = zhucebiao.tai()
        Dim sqlconnection1 As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
        sqlconnection1.Open()
        Dim myCommand3 As New System.Data.OleDb.OleDbCommand
        myCommand3.Connection = sqlconnection1
        '清空已经打印的
        myCommand3.Parameters.Add("@wei", SqlDbType.NVarChar).Value = "未打印"
        myCommand3.Parameters.Add("@qiant", SqlDbType.VarChar).Value = Me._counter
        myCommand3.Parameters.Add("@yijing", SqlDbType.NVarChar).Value = "已打印"
        ' The update has no qiantai condition, so every unprinted sale is marked printed,
        ' whichever till wrote it.
        myCommand3.CommandText = "update xiaoshou set zhuangtai='已打印' where zhuangtai='未打印'"
        myCommand3.ExecuteNonQuery()


        Dim myDataAdapter As System.Data.OleDb.OleDbDataAdapter
        myDataAdapter = New System.Data.OleDb.OleDbDataAdapter
        myDataAdapter.SelectCommand = New System.Data.OleDb.OleDbCommand
        myDataAdapter.SelectCommand.Connection = sqlconnection1

        ' The customer list comes from the distinct kehu values of past sales, sorted by name.
        myDataAdapter.SelectCommand.CommandText = "select DISTINCT kehu from xiaoshou order by kehu"
        Dim myset2 As DataSet
        myset2 = New DataSet
        myDataAdapter.Fill(myset2, "xiaoshou")
        Me.ComboBox1.DataSource = myset2.Tables("xiaoshou")
        Me.ComboBox1.DisplayMember = "kehu"
        '取得单位
        myDataAdapter.SelectCommand.CommandText = "select DISTINCT danwei from huansuan"
        Dim myset3 As DataSet
        myset3 = New DataSet
        myDataAdapter.Fill(myset3, "huansuan")
        Me.ComboBox3.DataSource = myset3.Tables("huansuan")
        Me.ComboBox3.DisplayMember = "danwei"

        sqlconnection1.Close()
        sqlconnection1.Dispose()
        ' Starts the sale record counter from zero for this session of the form.
        jilushu = 0
        bianhao.Focus()
    End Sub
End Class
