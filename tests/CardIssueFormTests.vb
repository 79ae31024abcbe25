''' <summary>
''' Drives the card-issue form against a fresh harness for each test: text boxes are filled, buttons
''' clicked or Enter pressed, and each test checks both the boxes the form shows and the rows left
''' in huiyuanka and fanhuanjilu. The operator is switched by rewriting the name setting between
''' actions on the same open form, which is how the permission checks are exercised.
''' </summary>
Public Class CardIssueFormTests
    Implements IDisposable
    Private ReadOnly h As New Harness

    Public Sub Dispose() Implements IDisposable.Dispose
        h.Dispose()
    End Sub

    <Fact>
    Public Sub CardNumberBoxTurnsFullWidthIntoHalfWidth()
        Dim form = h.Open(Of CardIssueForm)()
        ' Full-width letters and digits are replaced as soon as Text is set, without any key
        ' press.
        form.TextBox2.Text = "ＡＢ１２３"
        Assert.Equal("AB123", form.TextBox2.Text)
    End Sub

    <Fact>
    Public Sub IssuesACardByButtonOrByEnterInTheNumberBox()
        Dim form = h.Open(Of CardIssueForm)()
        form.TextBox2.Text = "8001"
        form.TextBox3.Text = "张三"
        form.TextBox4.Text = "13800000001"
        Assert.Equal({"发卡成功!"}, Harness.Answer(Sub() form.Button1.PerformClick()))
        form.TextBox2.Text = "8002"
        Assert.Equal({"发卡成功!"}, Harness.Answer(Sub() Harness.Press(form.TextBox2)))
        ' The second card, issued by Enter with only a number, stores an empty name and phone but
        ' the same type, discount and points values as the first.
        Assert.Equal({"8001|张三|13800000001|积分卡|普通卡|100|0", "8002|||积分卡|普通卡|100|0"},
                     h.Rows("select cardkey,name,dianhua,leixing,yhfangshi,zhekou,jifen from huiyuanka order by cardkey"))
        Assert.Equal("", form.TextBox2.Text)
    End Sub

    <Fact>
    Public Sub RefusesAnEmptyNumberADuplicateAndACashCardForAnotherOperator()
        h.Exec("insert into huiyuanka(cardkey,name) values('8001','张三')")
        Dim form = h.Open(Of CardIssueForm)()
        Assert.Equal({"卡号不能为空！"}, Harness.Answer(Sub() form.Button1.PerformClick()))
        form.TextBox2.Text = "8001"
        ' A duplicate number opens no box; the refusal appears only in Label14.
        Assert.Empty(Harness.Answer(Sub() form.Button1.PerformClick()))
        Assert.Equal("此卡已存在", form.Label14.Text)
        h.Setting("name", "002")
        form.ComboBox1.Text = "现金卡"
        form.TextBox2.Text = "8003"
        ' With operator 002 and the cash-card type, the issue is refused and no row is added.
        ' Switching back to 001 on the same form lets the same number through.
        Assert.Equal({"没有发卡的权限"}, Harness.Answer(Sub() Harness.Press(form.TextBox2)))
        Assert.Equal({"8001"}, h.Rows("select cardkey from huiyuanka"))
        h.Setting("name", "001")
        Assert.Equal({"发卡成功!"}, Harness.Answer(Sub() form.Button1.PerformClick()))
    End Sub

    <Fact>
    Public Sub CancelsACardOnlyWithPermissionAndConfirmation()
        h.Exec("insert into huiyuanka(cardkey) values('8001'); insert into yonghu(xingming,faka) values('002',0)")
        Dim form = h.Open(Of CardIssueForm)()
        form.TextBox2.Text = "8001"
        ' Answering No to the confirmation leaves the row in place.
        Assert.Equal({"数据删除后有可能会无法恢复，是否确认删除？"}, Harness.Answer(Sub() form.Button4.PerformClick(), "No"))
        Assert.Single(h.Rows("select cardkey from huiyuanka"))
        h.Setting("name", "002")
        Assert.Equal({"没有权限"}, Harness.Answer(Sub() form.Button4.PerformClick()))
        Assert.Single(h.Rows("select cardkey from huiyuanka"))
        h.Setting("name", "001")
        Dim shown = Harness.Answer(Sub() form.Button4.PerformClick(), "Yes")
        Assert.Equal({"数据删除后有可能会无法恢复，是否确认删除？", "删除成功！"}, shown)
        Assert.Empty(h.Rows("select cardkey from huiyuanka"))
    End Sub

    <Fact>
    Public Sub ClearsACardsPoints()
        h.Exec("insert into huiyuanka(cardkey,jifen,zongjifen) values('8001',120,300)")
        Dim form = h.Open(Of CardIssueForm)()
        form.TextBox2.Text = "8001"
        Assert.Equal({"积分清零完成"}, Harness.Answer(Sub() form.Button3.PerformClick()))
        ' Clearing sets jifen to 0 but keeps zongjifen, and records the card number in
        ' fanhuanjilu.
        Assert.Equal({"0|300"}, h.Rows("select jifen,zongjifen from huiyuanka"))
        Assert.Equal({"8001"}, h.Rows("select kahao from fanhuanjilu"))
    End Sub

    <Fact>
    Public Sub ExitClosesTheForm()
        Dim form = h.Open(Of CardIssueForm)()
        form.Button2.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
