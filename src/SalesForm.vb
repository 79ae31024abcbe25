' Records point-of-sale entries against a Jet database. Pressing Enter in bianhao looks up the
' barcode in kucun. If no row matches exactly, it lists partial matches in DataGridView2 and opens
' a shangpin dialog. If a row matches, it loads the item's price and details into the module
' fields and labels and moves focus to danjia. Pressing Enter in shuliang reloads the same row,
' applies any card discount, inserts a xiaoshou row, lowers the stock in kucun, adds a huizong
' row, and refreshes running totals. Each handler opens its own connection, and SetTextParameters
' rebinds the positional parameters before every statement.
Imports System.Data
Imports System.Data.OleDb
Imports System.data.SqlClient

Partial Public Class SalesForm
    Inherits System.Windows.Forms.Form
    Dim count As Integer
    ''' <summary>
    ''' Holds the kucun pifa or shoujia value, depending on ComboBox2. Discounts, youhui and the
    ''' shelf value txj are all derived from it.
    ''' </summary>
    Dim _unitPrice As Decimal
    Dim _itemTitle As String
    ''' <summary>
    ''' Stock quantity read from kucun.shuliang; the new stock wzs is computed from it.
    ''' </summary>
    Dim kushu As Decimal
    ''' <summary>
    ''' The kucun.danjia value, which drives the cost figures danwei1, maoli, pcmjm and caigoujin.
    ''' </summary>
    Dim kudan As Decimal
    Dim kumoney As Decimal
    Dim _discount As String
    Dim jilushu As Integer
    Dim linshidj As Decimal
    ''' <summary>
    ''' Filled from ma.tai and written to the qiantai column of each xiaoshou row.
    ''' </summary>
    Dim _counter As String

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' By usage, bianhao holds the barcode matched against kucun.tiaoma, shuliang the quantity,
    ''' danjia the unit price and yingshou the line total. Label7 and Label19 keep running sums and
    ''' must hold numeric text.
    ''' </summary>
    Friend WithEvents bianhao As System.Windows.Forms.TextBox
    Friend WithEvents shuliang As System.Windows.Forms.TextBox
    Friend WithEvents yingshou As System.Windows.Forms.TextBox
    Friend WithEvents danjia As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents leibie As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label

    ''' <summary>
    ''' Completes a sale for the barcode in bianhao at the quantity in shuliang. It re-reads the
    ''' stock row rather than relying on the earlier lookup, so it also works if bianhao_KeyPress
    ''' was never run for this barcode.
    ''' </summary>
    Private Sub shuliang_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles shuliang.KeyPress
        ' Chr(13) is the Enter key, so the sale runs only on Enter.
        If e.KeyChar = Chr(13) Then
            ' An empty barcode does nothing except move focus to Button1.
            If bianhao.Text = "" Then
                Button1.Focus()
            Else
                Dim biao As String
                biao = bianhao.Text
                Dim ma As New ConnectionInfo
                _counter = ma.tai

                ' The connection opens before the Try block, so every exit path below has to close
                ' it itself.
                Dim excon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
                excon.Open()
                Dim excoms As New OleDbCommand
                excoms.Connection = excon

                Try
                    ' An exact barcode count of zero stops the sale before anything is written.
                    excoms.CommandText = "select count(bianhao) from kucun where tiaoma=?"
                    SetTextParameters(excoms, biao)
                    Dim dr As OleDbDataReader = excoms.ExecuteReader()
                    dr.Read()
                    Dim exisstore As Integer
                    exisstore = dr(0)
                    dr.Close()
                    If exisstore = 0 Then
                        MessageBox.Show("请选择正确条码")
                        excon.Close()
                        Exit Sub
                    End If
                    ' This adapter shares the open connection and is used only at the end to
                    ' reload DataGridView1.
                    Dim daapter As New OleDbDataAdapter
                    daapter.SelectCommand = New OleDbCommand
                    daapter.SelectCommand.Connection = excon

                    excoms.CommandText = "select dayin from ziliao"
                    SetTextParameters(excoms)
                    Dim cs As OleDbDataReader = excoms.ExecuteReader
                    Dim daochucs As String
                    If cs.Read Then
                        daochucs = cs(0)
                    End If
                    cs.Close()
                    ' Counts each Enter press that got past the barcode check.
                    count += 1 '操作记录
                    Dim jt As Integer
                    For jt = 0 To 1000
                        jt += 1
                    Next

                    '取得商品的库房及库存数量,及售价
                    If Trim(ComboBox2.Text) = "批发" Then
                        ' Both queries return the same eleven columns in the same order, so drs(0)
                        ' through drs(10) map identically whichever price column is chosen.
                        excoms.CommandText = "select pifa,shuliang,xiangmu,money,danwei,danjia,leibie,guige,yanse,bianhao,pinpai from kucun where tiaoma=?"
                    Else
                        excoms.CommandText = "select shoujia,shuliang,xiangmu,money,danwei,danjia,leibie,guige,yanse,bianhao,pinpai from kucun where tiaoma=?"
                    End If
                    SetTextParameters(excoms, biao)
                    Dim drs As OleDbDataReader
                    Dim xiangmu As String
                    Dim guige As String
                    Dim danwei As String
                    Dim yanse As String
                    Dim spleibie As String
                    Dim huohao As String
                    Dim pinpai As String
                    Try
                        drs = excoms.ExecuteReader
                        ' If several kucun rows share the barcode, each pass overwrites the
                        ' fields, so the last row read wins.
                        While drs.Read
                            _unitPrice = drs(0) '单价
                            kushu = drs(1) '库存数量
                            xiangmu = drs(2) '项目名
                            kumoney = drs(3)
                            danwei = drs(4)
                            kudan = drs(5)
                            spleibie = drs(6)
                            guige = drs(7)
                            yanse = drs(8)
                            huohao = drs(9)
                            pinpai = drs(10)
                        End While
                        drs.Close()
                        linshidj = _unitPrice
                        Dim xiaodanwei As String
                        xiaodanwei = danwei
                        Dim cd As Decimal
                        ' The price is rounded to one place: "12.36" gives 12.4. An empty or
                        ' non-numeric price throws here, and the inner handler shows the data error.
                        cd = Math.Round(CDec(danjia.Text), 1)

                        ' The per-session settings object ma also supplies tai, name, shouhuo and
                        ' baojing below.
                        Dim jibie As String
                        jibie = ma.jibie

                        ' A discount applies only when jibie is "是" and the card label is one of
                        ' the four below. Otherwise cd stays the typed price.
                        If Trim(jibie) = "是" Then '判断vip打折
                            ' Worked example: with _unitPrice 50, 白金卡 gives 50 × 80 / 100 = 40.0.
                            ' That value replaces both the danjia text and cd, the price charged.
                            If Trim(Label17.Text) = "白金卡" Then
                                danjia.Text = Math.Round(_unitPrice * 80 / 100, 1)
                                cd = Math.Round(_unitPrice * 80 / 100, 1)
                            ElseIf Trim(Label17.Text) = "金卡" Then
                                ' Example: a price of 30 with 金卡 gives 25.5. Decimal Math.Round
                                ' rounds halves to even, so 12.25 becomes 12.2.
                                danjia.Text = Math.Round(_unitPrice * 85 / 100, 1)
                                cd = Math.Round(_unitPrice * 85 / 100, 1)
                            ElseIf Trim(Label17.Text) = "银卡" Then
                                danjia.Text = Math.Round(_unitPrice * 90 / 100, 1)
                                cd = Math.Round(_unitPrice * 90 / 100, 1)
                            ElseIf Trim(Label17.Text) = "普通卡" Then
                                ' 25 × 95% shows 23.8, and 23.8 is what gets recorded.
                                danjia.Text = Math.Round(_unitPrice * 95 / 100, 1)
                                cd = Math.Round(_unitPrice * 95 / 100, 1)
                            End If
                        End If
                        Dim xjin As String
                        ' Line total at the charged price, rounded to one place. For 3 units at
                        ' 23.8 it is 71.4. A non-numeric quantity throws here and lands in the
                        ' inner handler.
                        xjin = Math.Round((cd * CDec(shuliang.Text)), 1)
                        jilushu += 1 '记录数
                        yingshou.Text = Math.Round(cd * CDec(shuliang.Text), 1)
                        '应收
                        Dim jine As String
                        jine = Math.Round(cd * CDec(shuliang.Text), 1)

                        ' Adds this line to the running total shown in Label7. Label7 must already
                        ' hold a number, or CDec throws.
                        Label7.Text = Math.Round(((cd * CDec(shuliang.Text)) + CDec(Label7.Text)), 1)
                        Dim zhiban As String
                        zhiban = ma.name()
                        _counter = ma.tai
                        jilushu += 1 '记录数
                        Dim shouhuo As String
                        shouhuo = ma.shouhuo
                        Dim yingyeyuan As String
                        ' Only when ma.shouhuo is "yes" is a salesperson id requested. Otherwise
                        ' yingyeyuan stays Nothing, and SetTextParameters writes it as an empty
                        ' string.
                        If Trim(shouhuo) = "yes" Then
                            yingyeyuan = InputBox("请输入销售员编号连续按回车键结账", "输入提示", "", 300, 100)
                        End If
                        Dim price As String
                        price = cd
                        Dim llk As String
                        ' The zhuangtai value "未打印" is also the filter at 240, so the new row
                        ' shows up in DataGridView1.
                        llk = "未打印"
                        Dim fangshi As String
                        fangshi = "01"
                        Dim youhui As Decimal
                        ' Discount given on this line. With a list price of 25, a charged price of
                        ' 23.8 and a quantity of 2, it is 50 − 47.6 = 2.4.
                        youhui = (_unitPrice * CDec(shuliang.Text)) - (cd * CDec(shuliang.Text))
                        youhui = Math.Round(youhui, 1)
                        Dim commt As String
                        commt = Trim(ComboBox3.Text)
                        Dim alen As Integer
                        ' Looks for a huansuan row linking the stock unit from kucun (danwei) with
                        ' the unit picked in ComboBox3. bianhao_KeyPress preloads ComboBox3 with
                        ' the stock unit, so no conversion happens unless the user changes it.
                        excoms.CommandText = "select count(danwei) from huansuan where danwei=? and xiaodanwei=?"
                        SetTextParameters(excoms, xiaodanwei, commt)
                        Dim wry As OleDbDataReader = excoms.ExecuteReader
                        wry.Read()
                        alen = wry(0)
                        wry.Close()
                        Dim maoli As Decimal
                        Dim danwei1 As Decimal
                        ' Conversion applies only when a huansuan row exists and the two units
                        ' really differ.
                        If alen > 0 And Not xiaodanwei = Trim(ComboBox3.Text) Then
                            excoms.CommandText = "select shuzhi from huansuan where danwei=? and xiaodanwei=?"
                            SetTextParameters(excoms, xiaodanwei, commt)
                            Dim cer As OleDbDataReader = excoms.ExecuteReader
                            cer.Read()
                            Dim shuzhi As Decimal
                            shuzhi = cer(0)
                            cer.Close()


                            ' Quantities are divided by shuzhi. For example, with shuzhi 12,
                            ' quantity 6 and kudan 120, danwei1 = 120 × 6 / 12 = 60, and maoli =
                            ' cd × 6 − 60. A shuzhi of zero throws and ends in the inner handler.
                            danwei1 = (kudan * CDec(shuliang.Text)) * (1 / shuzhi)
                            maoli = (cd * CDec(shuliang.Text)) - ((kudan * CDec(shuliang.Text)) * (1 / shuzhi))
                        Else
                            danwei1 = kudan * CDec(shuliang.Text)
                            maoli = (cd * CDec(shuliang.Text)) - (kudan * CDec(shuliang.Text))
                        End If
                        Dim danwei2 As String
                        danwei2 = Trim(ComboBox3.Text)
                        ' shijian is embedded as a Jet #date# literal built from Now. The 23
                        ' question marks that follow bind by position, so the value list passed to
                        ' SetTextParameters must keep the same order as the column list.
                        excoms.CommandText = "insert into xiaoshou(shijian,xiangmu,haoma,shuliang,danjia,yingshou,[money],chengben,zhiban,zhuangtai,guige,cangku,leibie,danwei,youhui,qiantai,jinjia,maoli,yingyeyuan,yanse,kehu,fangshi,huohao,pinpai)values(#" & Convert.ToDateTime(Now.ToString) & "#,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                        ' Every value goes over as VarWChar text. The chengben column receives
                        ' danwei1, and fangshi ("01") fills cangku, kehu and fangshi.
                        SetTextParameters(excoms, xiangmu, biao, shuliang.Text, price, xjin, jine, danwei1, zhiban, llk, guige, fangshi, spleibie, danwei2, youhui, _counter, kudan, maoli, yingyeyuan, yanse, fangshi, fangshi, huohao, pinpai)
                        excoms.ExecuteNonQuery()
                        excoms.Parameters.Add("@dann", SqlDbType.NChar).Value = Trim(ComboBox3.Text)
                        Dim wzs As Decimal
                        Dim txj As Decimal
                        Dim pcmjm As Decimal
                        ' The same huansuan test is repeated here so that the stock deduction uses
                        ' the same unit scaling as the cost figures above.
                        If alen > 0 And Not xiaodanwei = Trim(ComboBox3.Text) Then
                            excoms.CommandText = "select shuzhi from huansuan where danwei=? and xiaodanwei=?"
                            SetTextParameters(excoms, xiaodanwei, commt)
                            Dim cerd As OleDbDataReader = excoms.ExecuteReader
                            cerd.Read()
                            Dim shuzhi As Decimal
                            shuzhi = cerd(0)
                            cerd.Close()

                            ' New stock in the stock unit. For example, kushu 10 with 6 pieces at
                            ' shuzhi 12 gives 10 − 0.5 = 9.5. txj and pcmjm value that remaining
                            ' stock at the sale price and at kudan.
                            wzs = kushu - (CDec(shuliang.Text) * (1 / shuzhi))
                            txj = (kushu - (CDec(shuliang.Text) * (1 / shuzhi))) * _unitPrice
                            pcmjm = (kushu - (CDec(shuliang.Text) * (1 / shuzhi))) * kudan
                        Else
                            wzs = kushu - CDec(shuliang.Text)
                            txj = (kushu - CDec(shuliang.Text)) * _unitPrice
                            pcmjm = (kushu - CDec(shuliang.Text)) * kudan
                        End If
                        ' Updates every kucun row carrying this barcode, not just the one read
                        ' last.
                        excoms.CommandText = "update kucun set shuliang=?,[money]=?,shoujiamoney=? where tiaoma =?"
                        SetTextParameters(excoms, wzs, pcmjm, txj, biao)
                        excoms.ExecuteNonQuery() '改变库存数量和金额

                        Dim caigounum As Integer
                        caigounum = 0
                        Dim jinjiadan As String
                        jinjiadan = " 0"
                        Dim caigoujin As Decimal
                        ' FormatNumber rounds to two places and yields text, which is converted
                        ' back to Decimal for caigoujin.
                        caigoujin = FormatNumber(CDec(shuliang.Text) * (kudan), 2)
                        ' The 18 positional values map in order. The caigoushu, caigoujin and
                        ' danjia columns get 0, while the computed caigoujin goes to
                        ' jinjiaxiaoshou and jinjiadan goes to jinjiacaigou.
                        excoms.CommandText = "insert into huizong(shijian,guige,xiangmu,bianhao,caigoushu,caigoujin,danwei,danjia,xiaoshoujin,shoujia,xiaoshoushu,yushuliang,[money],yumoney,leibie,cangku,yanse,jinjiacaigou,jinjiaxiaoshou) values (#" & Convert.ToDateTime(Now.ToString) & "#,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                        SetTextParameters(excoms, guige, xiangmu, biao, caigounum, caigounum, danwei, caigounum, xjin, price, shuliang.Text, wzs, pcmjm, txj, spleibie, fangshi, yanse, jinjiadan, caigoujin)
                        excoms.ExecuteNonQuery()


                        Dim ds As New DataSet
                        ' Lists every xiaoshou row still marked with llk, not just the rows from
                        ' this session.
                        daapter.SelectCommand.CommandText = "select haoma as 条码,xiangmu as 项目,shuliang as 数量,yingshou as 金额,huohao as 货号 from xiaoshou where zhuangtai='" & llk & "'"
                        daapter.Fill(ds, "xiaoshou")
                        DataGridView1.DataSource = ds.Tables("xiaoshou")
                        ' In Visual Basic, Double + String adds numerically, so Label19
                        ' accumulates the discount total. It must already hold numeric text.
                        Label19.Text = Convert.ToDouble((_unitPrice * CDec(shuliang.Text)) - (cd * CDec(shuliang.Text))) + Label19.Text


                        '关闭数据连接
                        excon.Close()
                        excon.Dispose()
                        Dim baojing As Integer
                        ' Stock alarm threshold: a message appears when the remaining stock wzs is
                        ' at or below it.
                        baojing = ma.baojing() '取得报警数量
                        Dim kucunbaojing As String
                        kucunbaojing = "库存数量还剩：" & wzs
                        If wzs <= baojing Then
                            MessageBox.Show(kucunbaojing)
                        End If
                        ' Clears the entry fields and resets the quantity to 1, ready for the next
                        ' scan.
                        bianhao.Text = ""
                        bianhao.Focus()
                        Label29.Text = ""
                        danjia.Text = ""
                        shuliang.Text = "1"
                        bianhao.Focus()
                    Catch ex As Exception
                        ' Any failure after the stock row was read clears the loaded item state,
                        ' so stale prices are not reused. It then closes the connection and
                        ' leaves.
                        _unitPrice = 0.0
                        kushu = 0.0
                        _itemTitle = ""
                        Label12.Text = ""
                        danjia.Text = ""
                        leibie.Text = ""
                        kumoney = 0.0
                        kudan = 0.0
                        MessageBox.Show("此商品数据有错误！")
                        excon.Close()
                        Exit Sub
                    End Try
                    '-------------------------------------------------

                    drs.Close()
                    bianhao.Focus()
                    excon.Close()
                Catch ex As Exception
                    ' Errors from the barcode check or the ziliao query show the full exception
                    ' text instead.
                    MessageBox.Show(ex.ToString)
                End Try

                excon.Close()
                sptiaoma = ""
                bianhao.Focus()
            End If
            sptiaoma = ""
            bianhao.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Turns the input method off while bianhao has focus, so barcode characters arrive directly.
    ''' </summary>
    Private Sub bianhao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles bianhao.GotFocus
        bianhao.ImeMode = Windows.Forms.ImeMode.Off
    End Sub

    ''' <summary>
    ''' Looks up the barcode and fills the item display without writing anything. The sale itself is
    ''' recorded by shuliang_KeyPress.
    ''' </summary>
    Private Sub bianhao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles bianhao.KeyPress
        If e.KeyChar = Chr(13) Then
            If bianhao.Text = "" Then
                Button1.Focus()
            Else
                Dim biao As String
                biao = bianhao.Text
                Dim ma As New ConnectionInfo
                _counter = ma.tai
                Dim excon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
                excon.Open()
                Dim excoms As New OleDbCommand
                excoms.Connection = excon
                Try
                    excoms.CommandText = "select count(bianhao) from kucun where tiaoma=?"
                    SetTextParameters(excoms, biao)
                    Dim dr As OleDbDataReader = excoms.ExecuteReader()
                    dr.Read()
                    Dim exisstore As Integer
                    exisstore = dr(0)
                    dr.Close()
                    Dim daapter As New OleDbDataAdapter
                    daapter.SelectCommand = New OleDbCommand
                    daapter.SelectCommand.Connection = excon

                    excoms.CommandText = "select dayin from ziliao"
                    SetTextParameters(excoms)
                    Dim cs As OleDbDataReader = excoms.ExecuteReader
                    Dim daochucs As String
                    If cs.Read Then
                        daochucs = cs(0)
                    End If
                    cs.Close()
                    count += 1 '操作记录
                    Dim jt As Integer
                    For jt = 0 To 1000
                        jt += 1
                    Next
                    ' No exact match: the text is wrapped in % wildcards and matched with LIKE, so
                    ' a partial code lists every barcode containing it. The result lands in
                    ' DataGridView2.
                    If exisstore = 0 Then
                        Dim daapterst As New OleDbDataAdapter
                        daapterst.SelectCommand = New OleDbCommand
                        daapterst.SelectCommand.Connection = excon
                        daapterst.SelectCommand.Parameters.Add("@stt", SqlDbType.VarChar).Value = "%" & biao & "%"
                        Dim dsr As New DataSet
                        daapterst.SelectCommand.CommandText = "select tiaoma as 条码,xiangmu as 商品名称,shoujia as 单价 from kucun where tiaoma LIKE @stt order by tiaoma"
                        daapterst.Fill(dsr, "kucun")
                        DataGridView2.DataSource = dsr.Tables("kucun")
                        DataGridView2.Refresh()
                        excon.Close()
                        excon.Dispose()
                        DataGridView2.Focus()
                        ' The typed text is copied to spbianhao before the modal shangpin dialog
                        ' opens. The connection is already closed at this point.
                        spbianhao = bianhao.Text
                        Dim shangpinfm As New shangpin
                        shangpinfm.ShowDialog()

                    Else

                        '取得商品的库房及库存数量,及售价
                        If Trim(ComboBox2.Text) = "批发" Then
                            ' Same choice of price column as in shuliang_KeyPress, so both
                            ' handlers load the same price for the same ComboBox2 setting.
                            excoms.CommandText = "select pifa,shuliang,xiangmu,money,danwei,danjia,leibie,guige,yanse,bianhao,pinpai from kucun where tiaoma=?"
                        Else
                            excoms.CommandText = "select shoujia,shuliang,xiangmu,money,danwei,danjia,leibie,guige,yanse,bianhao,pinpai from kucun where tiaoma=?"
                        End If
                        SetTextParameters(excoms, biao)
                        Dim drs As OleDbDataReader
                        Dim xiangmu As String
                        Dim guige As String
                        Dim danwei As String
                        Dim yanse As String
                        Dim spleibie As String
                        Dim huohao As String
                        Dim pinpai As String
                        Try
                            drs = excoms.ExecuteReader
                            While drs.Read
                                _unitPrice = drs(0) '单价
                                kushu = drs(1) '库存数量
                                xiangmu = drs(2) '项目名
                                kumoney = drs(3)
                                danwei = drs(4)
                                kudan = drs(5)
                                spleibie = drs(6)
                                guige = drs(7)
                                yanse = drs(8)
                                huohao = drs(9)
                                pinpai = drs(10)
                            End While
                            drs.Close()

                            Label12.Text = xiangmu
                            leibie.Text = spleibie
                            linshidj = _unitPrice
                            Label4.Text = huohao
                            ' Setting ComboBox3 to the stock unit makes the later huansuan test in
                            ' shuliang_KeyPress find equal units, unless the user picks another
                            ' unit.
                            ComboBox3.Text = danwei
                            Dim cd As Integer
                            ' The stored price fills danjia only when it is empty. A price the
                            ' user already typed is kept.
                            If danjia.Text = "" Then
                                danjia.Text = Math.Round(_unitPrice, 1)
                                cd = Convert.ToInt32(_unitPrice)
                            Else
                                cd = CInt(Math.Round(CDec(danjia.Text), 1))
                            End If

                            _counter = ma.tai
                            jilushu += 1 '记录数
                            excon.Close()
                            excon.Dispose()
                            ' Selecting all the text lets the next typing replace the suggested
                            ' price.
                            danjia.Focus()
                            danjia.SelectAll()
                        Catch ex As Exception
                            _unitPrice = 0.0
                            kushu = 0.0
                            _itemTitle = ""
                            Label12.Text = ""
                            danjia.Text = ""
                            leibie.Text = ""
                            kumoney = 0.0
                            kudan = 0.0
                            MessageBox.Show("此商品数据有错误！")
                            excon.Close()
                            Exit Sub
                        End Try

                        '-------------------------------------------------

                        drs.Close()
                        danjia.Focus()
                    End If
                    excon.Close()
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
                excon.Close()
                sptiaoma = ""
            End If
            sptiaoma = ""
        End If

    End Sub
    ''' <summary>
    ''' Whenever the form itself gets focus, input is sent back to the barcode box.
    ''' </summary>
    Private Sub xiaoshou_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        bianhao.Focus()
    End Sub
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Dispose()
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Replaces the command's parameters with one VarWChar parameter per value, in the order given.
    ''' OleDb binds "?" markers by position, so the call order must match the SQL. For example,
    ''' (cmd, "A1", 3) binds "A1" and "3". Nothing becomes "", and numbers go through CStr, which
    ''' uses the current culture. Calling it with no values leaves the collection empty, which suits
    ''' queries without markers.
    ''' </summary>
    Private Shared Sub SetTextParameters(ByVal cmd As OleDbCommand, ByVal ParamArray values() As Object)
        cmd.Parameters.Clear()
        For Each value As Object In values
            cmd.Parameters.Add("?", OleDbType.VarWChar).Value = If(value Is Nothing, "", CStr(value))
        Next
    End Sub
End Class
