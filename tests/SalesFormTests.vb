''' <summary>
''' Exercises SalesForm's scan, quantity and checkout cycle against two seeded stock items, two
''' huansuan rows and one card. Sell types into bianhao and shuliang and presses Enter on each, so a
''' sale is recorded only after the barcode lookup. Checkout through Button1, MenuItem2 or MenuItem6
''' is then judged by database rows, labels and private fields read with Field. Open hooks
''' PrintDocument4 so each printed receipt leaves its Label7/Label19 pair in receipts.
''' </summary>
Public Class SalesFormTests
    Implements IDisposable
    Private ReadOnly h As New Harness
    Private ReadOnly receipts As New List(Of String)
    Private form As SalesForm

    Public Sub New()
        ' Item 6901 has danjia 15, pifa 20, shoujia 25 and stock 10; 6902 has shoujia 12 and stock
        ' 3; the 吨,米,500,2 row lets 6901 be sold in 米.
        h.Exec("insert into kucun(bianhao,tiaoma,xiangmu,shuliang,[money],danwei,danjia,leibie,guige,yanse,pinpai,pifa,shoujia,shoujiamoney) values('6901','6901','螺纹钢',10,300,'吨',15,'钢材','Φ12','灰','沙钢',20,25,250);" &
               "insert into kucun(bianhao,tiaoma,xiangmu,shuliang,[money],danwei,danjia,leibie,guige,yanse,pinpai,pifa,shoujia,shoujiamoney) values('6902','6902','角钢',3,30,'根',10,'钢材','L50','灰','沙钢',11,12,36);" &
               "insert into huansuan values('吨','米',500,2); insert into huansuan values('米','米',1,2);" &
               "insert into huiyuanka(cardkey,dianhua,jifen,zongjifen,yhfangshi) values('8001','13800000001',900,900,'银卡')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        h.Dispose()
    End Sub

    Private Function Open() As SalesForm
        form = h.Open(Of SalesForm)()
        ' BeginPrint fires once per print job, before any page, so receipts gains one
        ' Label7/Label19 pair per receipt.
        AddHandler form.PrintDocument4.BeginPrint, Sub() receipts.Add(form.Label7.Text & "/" & form.Label19.Text)
        Return form
    End Function

    ''' <summary>Scans a barcode, then enters the quantity; returns the boxes shown.</summary>
    Private Function Sell(ByVal barcode As String, ByVal quantity As String, ParamArray answers() As String) As List(Of String)
        form.bianhao.Text = barcode
        Harness.Press(form.bianhao)
        form.shuliang.Text = quantity
        ' Only the quantity press goes through Answer, so the returned list holds the boxes raised
        ' while recording the sale, and answers feed prompts such as the salesperson number.
        Return Harness.Answer(Sub() Harness.Press(form.shuliang), answers)
    End Function

    Private Function Field(ByVal name As String) As String
        ' GetField returns Nothing for an unknown field name, so a misspelt name fails here with a
        ' NullReferenceException rather than a misleading comparison.
        Return CStr(GetType(SalesForm).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form))
    End Function

    <Fact>
    Public Sub OpeningMarksLeftoverLinesPrintedAndFillsTheLists()
        h.Exec("insert into xiaoshou(haoma,zhuangtai,kehu) values('6901','未打印','客户甲')")
        Open()
        ' A row left as 未打印 is marked 已打印 as soon as the form opens.
        Assert.Equal({"已打印"}, h.Rows("select zhuangtai from xiaoshou"))
        Assert.Equal("客户甲", CType(form.ComboBox1.DataSource, DataTable).Rows(0)("kehu"))
        Assert.Equal({"吨", "米"}, CType(form.ComboBox3.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("danwei"))))
        Assert.Equal({"0", "0", "1", "零售"}, {form.Label7.Text, form.Label19.Text, form.shuliang.Text, form.ComboBox2.Text})
    End Sub

    <Fact>
    Public Sub BarcodeFillsTheItemOrListsSimilarBarcodes()
        Open()
        form.bianhao.Text = "6901"
        Harness.Press(form.bianhao)
        Assert.Equal({"螺纹钢", "钢材", "6901", "吨", "25"}, {form.Label12.Text, form.leibie.Text, form.Label4.Text, form.ComboBox3.Text, form.danjia.Text})
        form.danjia.Text = ""
        ' The exact barcode filled the item fields with shoujia 25; a partial one, 690, instead
        ' lists both matches, fills DataGridView2 and leaves 690 in Module1.spbianhao.
        form.bianhao.Text = "690"
        Assert.Equal({"商品查询:6901,6902"}, Harness.Answer(Sub() Harness.Press(form.bianhao)))
        Assert.Equal(2, CType(form.DataGridView2.DataSource, DataTable).Rows.Count)
        Assert.Equal("690", Module1.spbianhao)
    End Sub

    <Fact>
    Public Sub QuantityRecordsTheSaleLowersStockAndKeepsTheTotal()
        Open()
        Assert.Empty(Sell("6901", "2"))
        Assert.Equal({"螺纹钢|6901|2|25|50|001|未打印|吨|0|01"}, h.Rows("select xiangmu,haoma,shuliang,danjia,yingshou,zhiban,zhuangtai,danwei,youhui,qiantai from xiaoshou"))
        ' Selling 2 of 6901 at 25 books yingshou 50 and leaves stock 10 - 2 = 8, with [money] 8 ×
        ' 15 = 120 and shoujiamoney 8 × 25 = 200.
        Assert.Equal({"8|120|200"}, h.Rows("select shuliang,[money],shoujiamoney from kucun where tiaoma='6901'"))
        Assert.Equal({"6901|2|50|8"}, h.Rows("select bianhao,xiaoshoushu,xiaoshoujin,yushuliang from huizong"))
        Assert.Equal(1, CType(form.DataGridView1.DataSource, DataTable).Rows.Count)
        form.ComboBox2.Text = "批发"
        Sell("6901", "1")
        ' Under 批发 the next unit goes at pifa 20, so Label7 keeps running, 50 + 20 = 70, while
        ' danjia clears and shuliang returns to 1.
        Assert.Equal({"70", "0", "", "1"}, {form.Label7.Text, form.Label19.Text, form.danjia.Text, form.shuliang.Text})
        Assert.Equal({"7"}, h.Rows("select shuliang from kucun where tiaoma='6901'"))
    End Sub

    <Fact>
    Public Sub SellsInAnotherUnitThroughTheConversion()
        Open()
        form.bianhao.Text = "6901"
        Harness.Press(form.bianhao)
        form.ComboBox3.Text = "米"
        Assert.Equal("2", form.danjia.Text)
        form.ComboBox3.Text = "吨"
        Harness.Press(form.ComboBox3)
        Assert.Equal("25", form.danjia.Text)
        form.ComboBox3.Text = "米"
        form.shuliang.Text = "250"
        Harness.Answer(Sub() Harness.Press(form.shuliang))
        Assert.Equal({"250|2|500|米"}, h.Rows("select shuliang,danjia,yingshou,danwei from xiaoshou"))
        ' 250 米 at 2 bills 500, and stock drops by 250 / 500 = 0.5, from 10 to 9.5.
        Assert.Equal({"9.5"}, h.Rows("select shuliang from kucun where tiaoma='6901'"))
    End Sub

    <Fact>
    Public Sub CardTierPriceSalespersonAndLowStockWarning()
        h.Setting("shouhuo", "yes")
        Open()
        form.TextBox1.Text = "8001"
        Harness.Press(form.TextBox1)
        Assert.Equal({"900", "银卡"}, {form.Label24.Text, form.Label17.Text})
        ' With shouhuo set to yes, the sale prompts for a salesperson, answered 07, and the 6902
        ' stock of 3 - 1 = 2 raises the remaining-stock notice.
        Dim shown = Sell("6902", "1", "07")
        Assert.Equal({"请输入销售员编号连续按回车键结账", "库存数量还剩：2"}, shown)
        ' The 银卡 price is 90% of shoujia 12, giving 10.8, with the 1.2 difference stored in youhui
        ' and shown in Label19.
        Assert.Equal({"10.8|10.8|1.2|07"}, h.Rows("select danjia,yingshou,youhui,yingyeyuan from xiaoshou"))
        Assert.Equal("1.2", form.Label19.Text)
    End Sub

    <Fact>
    Public Sub CardLookupByPhoneAndUnknownCard()
        Open()
        form.RadioButton2.Checked = True
        ' Full-width digits still find the card by dianhua when RadioButton2 is checked; an
        ' unknown number afterwards blanks both labels.
        form.TextBox1.Text = "１３８０００００００１"
        Harness.Press(form.TextBox1)
        Assert.Equal({"900", "银卡"}, {form.Label24.Text, form.Label17.Text})
        form.RadioButton1.Checked = True
        form.TextBox1.Text = "9999"
        Harness.Press(form.TextBox1)
        Assert.Equal({"", ""}, {form.Label24.Text, form.Label17.Text})
    End Sub

    <Fact>
    Public Sub ListedBarcodeSellsWithTheDiscountPercentKeepingDecimalStock()
        Open()
        Assert.Equal({"请输入打折比例 如：85 代表原价的85% 即85折，输入完成按回车键！ "}, Harness.Answer(Sub() form.MenuItem5.PerformClick(), "90"))
        Assert.Equal("90", form.Label29.Text)
        ' A second click given no answer leaves the earlier 90 in place.
        Harness.Answer(Sub() form.MenuItem5.PerformClick())
        Assert.Equal("90", form.Label29.Text)
        form.bianhao.Text = "690"
        Harness.Answer(Sub() Harness.Press(form.bianhao))
        form.shuliang.Text = "2.5"
        Dim click = GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Double-clicking the first listed row sells the typed 2.5 of 6901 at 25 × 90% = 22.5,
        ' with no message.
        Assert.Empty(Harness.Answer(Sub() click.Invoke(form.DataGridView2, {New DataGridViewCellEventArgs(0, 0)})))
        ' 2.5 × 22.5 = 56.25, while yingshou and Label7 read 56.2; Label19 holds 2.5 × (25 - 22.5)
        ' = 6.25, and stock keeps the fraction, 10 - 2.5 = 7.5.
        Assert.Equal({"6901|2.5|22.5|56.2"}, h.Rows("select haoma,shuliang,danjia,yingshou from xiaoshou"))
        Assert.Equal({"7.5"}, h.Rows("select shuliang from kucun where tiaoma='6901'"))
        ' The percentage covers one sale only, since Label29 is empty afterwards.
        Assert.Equal({"56.2", "6.25", ""}, {form.Label7.Text, form.Label19.Text, form.Label29.Text})
    End Sub

    <Fact>
    Public Sub ManualPriceIsKeptForTheNextScan()
        Open()
        Harness.Answer(Sub() form.MenuItem4.PerformClick(), "18.5")
        Harness.Answer(Sub() form.MenuItem4.PerformClick())
        ' As with the percentage, an empty second answer keeps 18.5, which then replaces shoujia
        ' 25 on the next sale.
        Assert.Equal("18.5", form.danjia.Text)
        Sell("6901", "1")
        Assert.Equal({"18.5"}, h.Rows("select danjia from xiaoshou"))
    End Sub

    <Fact>
    Public Sub CheckoutPrintsTheReceiptAndClosesTheSale()
        Open()
        Assert.Equal({"没有未结账的销售单"}, Harness.Answer(Sub() form.Button1.PerformClick()))
        Sell("6901", "2")
        Assert.Equal({"请输入付款方式数字代码后按回车键   1 现金；  2 银行卡；  3 现金卡； 4 （欠款）挂账； 0 退出"}, Harness.Answer(Sub() form.Button1.PerformClick(), "1"))
        Assert.Equal({"50/0"}, receipts)
        Assert.Equal({"已打印"}, h.Rows("select zhuangtai from xiaoshou"))
        ' Code 1 prints one receipt of 50 with 0 in Label19, marks the row 已打印, clears the grid
        ' and stores 50 in xianjin; the next sale then starts Label7 again at 25.
        Assert.Equal({"0", "", "1"}, {form.Label7.Text, form.danjia.Text, form.shuliang.Text})
        Assert.Null(form.DataGridView1.DataSource)
        Assert.Equal("50", Field("xianjin"))
        Sell("6901", "1")
        Assert.Equal("25", form.Label7.Text)
    End Sub

    <Fact>
    Public Sub CheckoutCodeZeroOrCancelLeavesTheSaleOpenAndWritesNothing()
        Open()
        form.TextBox1.Text = "8001"
        Harness.Press(form.TextBox1)
        Sell("6901", "1")
        Harness.Answer(Sub() form.Button1.PerformClick(), "0")
        ' Answering 0, or giving no answer, prints nothing, writes no xiaofei row and leaves jifen
        ' at 900, while the 25 × 90% = 22.5 sale stays on screen.
        Harness.Answer(Sub() form.Button1.PerformClick())
        Assert.Empty(receipts)
        Assert.Empty(h.Rows("select cardkey from xiaofei"))
        Assert.Equal({"900"}, h.Rows("select jifen from huiyuanka"))
        Assert.Equal("22.5", form.Label7.Text)
    End Sub

    <Fact>
    Public Sub QuantityForABarcodeNotInStockRecordsNothing()
        Open()
        form.bianhao.Text = "6901"
        Harness.Press(form.bianhao)
        form.bianhao.Text = "9999"
        ' Changing bianhao after a good lookup makes the quantity press refuse the sale.
        Assert.Equal({"请选择正确条码"}, Harness.Answer(Sub() Harness.Press(form.shuliang)))
        Assert.Empty(h.Rows("select haoma from xiaoshou"))
        Assert.Equal("0", form.Label7.Text)
    End Sub

    <Fact>
    Public Sub CardCheckoutAddsPointsAndUpgradesTheTier()
        h.Exec("update huiyuanka set yhfangshi='普通卡',zongjifen=1200")
        Open()
        form.TextBox1.Text = "8001"
        Harness.Press(form.TextBox1)
        Sell("6902", "3")
        Harness.Answer(Sub() form.Button1.PerformClick(), "2")
        ' At 普通卡 the three 6902 sell for 34.2 instead of 3 × 12 = 36; code 2 adds 34.2 to both
        ' sums, and 1234.2 keeps the tier.
        Assert.Equal({"934.2|1234.2|普通卡"}, h.Rows("select jifen,zongjifen,yhfangshi from huiyuanka"))
        Sell("6901", "4")
        form.TextBox1.Text = "8001"
        Harness.Answer(Sub() form.Button1.PerformClick(), "4")
        ' The card number is retyped without Enter and this sale is at the plain 4 × 25 = 100;
        ' code 4 adds it, and the 1334.2 total moves the tier to 银卡.
        Assert.Equal({"1034.2|1334.2|银卡"}, h.Rows("select jifen,zongjifen,yhfangshi from huiyuanka"))
        Assert.Equal({"积分卡|8001|34.2", "积分卡|8001|100"}, h.Rows("select fangshi,cardkey,[money] from xiaofei"))
        ' Code 2 amounts land in yinhang, code 4 amounts in guazhang.
        Assert.Equal({"34.2", "100"}, {Field("yinhang"), Field("guazhang")})
    End Sub

    <Fact>
    Public Sub CheckoutWithAnUnknownCardStartsItsPointsAtZero()
        Open()
        Sell("6901", "1")
        form.TextBox1.Text = "9999"
        Harness.Answer(Sub() form.Button1.PerformClick(), "1")
        ' An unknown card gets a xiaofei row whose jifen starts from 0, so it equals the sale, 25.
        Assert.Equal({"9999|25"}, h.Rows("select cardkey,jifen from xiaofei"))
        Assert.Single(receipts)
    End Sub

    <Fact>
    Public Sub QuickCashCheckoutByPhoneAndDailySummary()
        Open()
        Sell("6901", "1")
        form.RadioButton2.Checked = True
        form.TextBox1.Text = "13800000001"
        ' MenuItem2 checks out in cash with no prompt, finding the card by phone: 900 + 25 = 925
        ' in both sums.
        Assert.Empty(Harness.Answer(Sub() form.MenuItem2.PerformClick()))
        Assert.Equal({"25/0"}, receipts)
        Assert.Equal({"925|925"}, h.Rows("select jifen,zongjifen from huiyuanka"))
        Assert.Equal({"8001|25"}, h.Rows("select cardkey,[money] from xiaofei"))
        Dim printed As Integer
        AddHandler form.PrintDocument1.PrintPage, Sub() printed += 1
        form.MenuItem6.PerformClick()
        Assert.Equal(1, printed)
        Assert.Equal({"25", "0"}, {Field("xianjin"), Field("_discount")})
    End Sub

    <Fact>
    Public Sub CashDrawerNeedsAnLpt1Port()
        Open()
        Assert.Equal({"没有连接打印机或者打印机端口不是LPT1"}, Harness.Answer(Sub() form.MenuItem3.PerformClick()))
        IO.File.WriteAllBytes(IO.Path.Combine(h.Folder, "LPT1"), {})
        ' Without an LPT1 file in h.Folder the click reports the missing printer; once an empty
        ' one exists, the click is silent and writes into it.
        Assert.Empty(Harness.Answer(Sub() form.MenuItem3.PerformClick()))
        Dim pulse As New IO.MemoryStream
        Using writer As New IO.StreamWriter(pulse, Text.Encoding.Default)
            ' Built with Encoding.Default, the expected bytes follow how that encoding writes
            ' Chr(255); MemoryStream.ToArray still works after the writer's disposal closes the
            ' stream.
            writer.Write(Chr(27).ToString + Chr(112).ToString + Chr(0).ToString + Chr(60).ToString + Chr(255).ToString)
        End Using
        Assert.Equal(pulse.ToArray(), IO.File.ReadAllBytes(IO.Path.Combine(h.Folder, "LPT1")))
    End Sub

    <Fact>
    Public Sub ExitClosesTheForm()
        Open()
        form.MenuItem1.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
