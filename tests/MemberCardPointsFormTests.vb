''' <summary>
''' Drives MemberCardPointsForm through its boxes and buttons against one seeded card, 8001, and
''' checks the labels and the huiyuanka, xiaofei and fanhuanjilu rows. Every test gets a fresh
''' Harness and seed. Most tests start with LookUp, so the save and redeem buttons act on a loaded
''' card. Setting jibie to 否 switches off both the tier discount on amounts and the tier change on
''' saving.
''' </summary>
Public Class MemberCardPointsFormTests
    Implements IDisposable
    Private ReadOnly h As New Harness

    Public Sub New()
        ' Starting figures for every worked number below are jifen 120, zongjifen 300 and tier 银卡.
        h.Exec("insert into huiyuanka(cardkey,name,youhui,zhekou,leixing,jifen,zongjifen,yhfangshi) values('8001','李四',0,100,'积分卡',120,300,'银卡')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        h.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the form and presses Enter on card 8001, leaving it loaded for the amount, save and
    ''' redeem steps.
    ''' </summary>
    Private Function LookUp() As MemberCardPointsForm
        Dim form = h.Open(Of MemberCardPointsForm)()
        form.TextBox2.Text = "8001"
        Harness.Press(form.TextBox2)
        Return form
    End Function

    <Fact>
    Public Sub LooksUpACard()
        Dim form = LookUp()
        Assert.Equal({"李四", "120.00", "300.00", "银卡", "积分卡"}, {form.Label15.Text, form.Label14.Text, form.Label21.Text, form.Label8.Text, form.Label13.Text})
    End Sub

    <Fact>
    Public Sub AmountTakesTheTierDiscountOnlyWhenTiersAreOn()
        Dim form = LookUp()
        form.TextBox3.Text = "100"
        Harness.Press(form.TextBox3)
        ' With tiers on, the 银卡 card turns an entered 100 into 90; after jibie is 否, the same
        ' press leaves 100.
        Assert.Equal("90", form.TextBox3.Text)
        h.Setting("jibie", "否")
        form.TextBox3.Text = "100"
        Harness.Press(form.TextBox3)
        Assert.Equal("100", form.TextBox3.Text)
    End Sub

    <Fact>
    Public Sub AddsPointsUpgradesTheTierAndPrintsASlip()
        Dim form = LookUp()
        Dim printed As Integer
        AddHandler form.PrintDocument1.PrintPage, Sub() printed += 1
        form.TextBox3.Text = "1900"
        Assert.Equal({"积分保存成功!"}, Harness.Answer(Sub() form.Button5.PerformClick()))
        ' The 1900 is added in full, 120 + 1900 = 2020 and 300 + 1900 = 2200, and the new total
        ' lifts the tier from 银卡 to 金卡.
        Assert.Equal({"2020|2200|金卡"}, h.Rows("select jifen,zongjifen,yhfangshi from huiyuanka"))
        Assert.Equal({"积分卡|8001|1900|001|2020|李四"}, h.Rows("select fangshi,cardkey,money,zhiban,jifen,nam from xiaofei"))
        Assert.Equal(1, printed)
        Assert.Equal("", form.TextBox2.Text)
    End Sub

    <Fact>
    Public Sub KeepsTheTierWhenTiersAreOff()
        h.Setting("jibie", "否")
        Dim form = LookUp()
        form.TextBox3.Text = "1900"
        Harness.Answer(Sub() form.Button5.PerformClick())
        ' The same 1900 gives 2020, but with jibie 否 the tier stays 银卡.
        Assert.Equal({"2020|银卡"}, h.Rows("select jifen,yhfangshi from huiyuanka"))
    End Sub

    <Fact>
    Public Sub RedeemsPointsAndAddsTheNextPurchaseToTheNewBalance()
        h.Setting("jibie", "否")
        Dim form = LookUp()
        form.TextBox1.Text = "50"
        Assert.Equal({"完成"}, Harness.Answer(Sub() form.Button4.PerformClick()))
        Assert.Equal({"70|300"}, h.Rows("select jifen,zongjifen from huiyuanka"))
        Assert.Equal({"8001|50"}, h.Rows("select kahao,fanhuanjifen from fanhuanjilu"))
        form.TextBox3.Text = "100"
        Harness.Answer(Sub() form.Button5.PerformClick())
        ' Redeeming 50 cut jifen to 70 but left zongjifen alone, so the next 100 gives 70 + 100 =
        ' 170 and 300 + 100 = 400.
        Assert.Equal({"170|400"}, h.Rows("select jifen,zongjifen from huiyuanka"))
    End Sub

    <Fact>
    Public Sub RedeemingForAnUnknownCardShowsTheErrorAndLogsNothing()
        Dim form = h.Open(Of MemberCardPointsForm)()
        form.TextBox2.Text = "9999"
        form.TextBox1.Text = "50"
        ' Card 9999 is typed but never looked up; the click shows one message containing No data
        ' exists.
        Assert.Contains("No data exists", Assert.Single(Harness.Answer(Sub() form.Button4.PerformClick())))
        Assert.Empty(h.Rows("select kahao from fanhuanjilu"))
    End Sub

    <Fact>
    Public Sub ExitButtonAndMenuCloseTheForm()
        Dim form = h.Open(Of MemberCardPointsForm)()
        form.Button2.PerformClick()
        Assert.True(form.IsDisposed)
        form = h.Open(Of MemberCardPointsForm)()
        form.MenuItem2.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
