Imports System.Data.OleDb
Public Class MemberCardPointsForm

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
    End Sub

    Private xiaofeimoney As Decimal
    Dim strr As String
    Dim aa, bb As String
    Dim pkahao, pjifen, pzongjifen, prka As String
    Dim prjin, prbu, chushi As Decimal
    Dim zhiban As String
    Dim zongjin As Decimal
    Dim yumoney As Decimal
    Dim yu As New oldmoney
    Dim prxiang As String
    Dim prshu As String
    Dim zongm As Integer = 1
    Dim prjifen As String
    Dim hyyouhui As String
    Dim bili As Integer
    Dim zhek As Integer
    Dim jifen As Decimal
    Dim fhjf As Decimal
    Dim jzfh As Decimal
    Dim jkjf, jkzk, ykjf, ykzk As Decimal
    Dim tkjf, tkzk As Decimal
    Dim oldcishu As Integer
    Dim yhfangshi, xinyouhui As String
    Dim na, dian As String
    Dim cishu As Integer
    Dim jzriq As Date

    Private Sub youkajiayou_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim zs As New ConnectionInfo
        Dim kd As String
        kd = zs.name()
        zhiban = kd
        Label4.Text = kd
        TextBox2.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pressing Enter in the card box loads that card's row by parameterised cardkey. The reader
    ''' loop keeps the values of the last row read. If no row matches, cardkey1 is never assigned,
    ''' and VB compares a Nothing string as equal to "", so the handler leaves early with focus
    ''' still on the card box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim huiyuanjifen As Decimal
        Dim huiyuanyouhui As Decimal
        Dim ri As Date
        Dim lexing As String

        Dim cardkey1 As String
        If e.KeyChar = Chr(13) Then
            Try
                Dim con1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
                con1.Open()
                Dim com1 As New OleDbCommand
                com1.Connection = con1
                com1.CommandText = "select youhui,zhekou,leixing,jifen,name,zongjifen,cardkey,yhfangshi,jzriqi from huiyuanka where cardkey=?"
                com1.Parameters.AddWithValue("?", TextBox2.Text)
                Dim dr As OleDbDataReader
                dr = com1.ExecuteReader()
                While dr.Read
                    huiyuanyouhui = dr(0)
                    zhek = dr(1)
                    lexing = dr(2)
                    jifen = dr(3)
                    ' The name column may hold DBNull, and assigning that to a String throws, so
                    ' the name falls back to an empty string here.
                    Try
                        na = dr(4)
                    Catch ex As Exception
                        na = ""
                    End Try
                    yhfangshi = ""
                    huiyuanjifen = dr(5)
                    cardkey1 = dr(6)
                    Me.Label8.Text = dr(7)
                    ' When jzriqi is null, ri keeps the Date default, and that value is what
                    ' Label18 and jzriq get.
                    If Not IsDBNull(dr(8)) Then ri = dr(8)
                End While
                If cardkey1 = "" Then
                    dr.Close()
                    con1.Close()
                    TextBox2.Focus()
                    Exit Sub
                End If
                Label15.Text = na
                Label16.Text = dian
                jzriq = ri
                dr.Close()

                ' Label21 (zongjifen) and Label14 (jifen) are read back with CDec by the save
                ' handler, so they must hold numeric text.
                Me.Label21.Text = FormatNumber(huiyuanjifen, 2)
                Me.Label14.Text = FormatNumber(jifen, 2)
                Label18.Text = "发卡日期：" & ri
                Label13.Text = "积分卡"
                TextBox3.Focus()
                con1.Close()
                con1.Dispose()
            Catch ex As Exception
                MessageBox.Show("此卡不存在！" & ex.ToString)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Pressing Enter in the amount box checks that a card is present, fills the receipt fields
    ''' and, when zs.jibie is "是", rewrites the amount in place according to the card type text in
    ''' Label8. The factors are 75, 80, 85, 90 and 95 percent, rounded to one decimal. For example,
    ''' 200 on the first branch becomes 150.0. Focus then moves to the save button.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim str1 As String
        Dim m As Integer
        Dim im As Decimal
        Dim i As Integer
        If e.KeyChar = Chr(13) Then
            If TextBox2.Text = "" Then MessageBox.Show("缺少卡数据!") : Exit Sub
            zongm = 0
            Try
                pkahao = TextBox2.Text
                pjifen = Label14.Text
                ' The total printed on the receipt uses the amount as typed, before any reduction
                ' below.
                pzongjifen = FormatNumber(CDec(Label14.Text) + CDec(TextBox3.Text), 2)
                Dim str As String
                str = TextBox2.Text
                m = str.Length
                ' aa is the first character of the card number, bb the last, and strr the
                ' characters between them. For "A1234Z" that gives "A", "Z" and "1234". A
                ' one-character number gives the same aa and bb, and the loop does not run.
                aa = str.Substring(0, 1)
                bb = str.Substring(m - 1, 1)
                For i = 1 To m - 2
                    str1 = str1 & str(i)
                Next
                strr = str1
                Dim zs As New ConnectionInfo

                Dim kd, jj As String
                kd = zs.name
                jj = zs.jibie
                If Trim(jj) = "是" Then
                    If Trim(Me.Label8.Text) = "钻石卡" Then
                        TextBox3.Text = Math.Round((CDec(TextBox3.Text) * 75) / 100, 1)
                        im = Math.Round((CDec(TextBox3.Text) * 75) / 100, 1)
                    ElseIf Trim(Me.Label8.Text) = "白金卡" Then
                        TextBox3.Text = Math.Round((CDec(TextBox3.Text) * 80) / 100, 1)
                        im = Math.Round((CDec(TextBox3.Text) * 80) / 100, 1)
                    ElseIf Trim(Me.Label8.Text) = "金卡" Then
                        TextBox3.Text = Math.Round((CDec(TextBox3.Text) * 85) / 100, 1)
                        im = Math.Round((CDec(TextBox3.Text) * 85) / 100, 1)
                    ElseIf Trim(Me.Label8.Text) = "银卡" Then
                        TextBox3.Text = Math.Round((CDec(TextBox3.Text) * 90) / 100, 1)
                        im = Math.Round((CDec(TextBox3.Text) * 90) / 100, 1)
                    ElseIf Trim(Me.Label8.Text) = "普通卡" Then
                        TextBox3.Text = Math.Round((CDec(TextBox3.Text) * 95) / 100, 1)
                        im = Math.Round((CDec(TextBox3.Text) * 95) / 100, 1)
                    End If
                Else
                    im = CDec(TextBox3.Text)
                End If
                zhiban = kd
                prjin = CDec(TextBox3.Text)
                Button5.Focus()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                yumoney = 0
                zongm = 1
                TextBox2.Focus()
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Redeems the points typed in TextBox1 from the card's jifen balance. It reads the balance,
    ''' refuses when the request is larger, writes the reduced balance and logs the redemption. The
    ''' Exit Sub inside Try still runs the Finally block, so the connection is closed on every path.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If TextBox2.Text = "" Then Exit Sub
        Dim con1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
        con1.Open()
        Try
            Dim com1 As New OleDbCommand
            com1.Connection = con1
            Dim xjifen As Decimal
            Dim jifen1, jifen2 As String
            jifen1 = ""
            ' OLE DB binds "?" markers by position, so this first parameter supplies the cardkey
            ' for the select and the update that follow.
            com1.Parameters.AddWithValue("?", TextBox2.Text)

            Dim dr As OleDbDataReader
            com1.CommandText = "select jifen from huiyuanka where cardkey=?"
            dr = com1.ExecuteReader()
            ' If no row matches, reading dr(0) throws, and the Catch below shows the error.
            dr.Read()
            xjifen = dr(0)
            dr.Close()
            ' CInt rounds the requested points, so 10.5 is treated as 10 (banker's rounding).
            If CInt(TextBox1.Text) > xjifen Then MessageBox.Show("积分不足！") : Exit Sub
            jifen2 = xjifen - CInt(TextBox1.Text)
            com1.Parameters.Add("@xjifen", SqlDbType.Decimal).Value = xjifen - CInt(TextBox1.Text)
            com1.CommandText = "update huiyuanka set jifen='" & (jifen2) & "' where cardkey=?"
            com1.ExecuteNonQuery()
            ' The log is written once the balance has been lowered, with the points redeemed.
            com1.CommandText = "insert into fanhuanjilu(shijian,kahao,xiangmu,fanhuanjifen)" _
            & "values('" & Now & "',?,'" & jifen1 & "','" & CInt(TextBox1.Text) & "')"
            com1.ExecuteNonQuery()
            ' Updating the jifen field as well keeps the tier sum in Button5_Click based on the
            ' balance after redemption.
            Label14.Text = FormatNumber(jifen2, 2)
            jifen = jifen2
            MessageBox.Show("完成")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            con1.Close()
            con1.Dispose()
        End Try
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pressing Enter here moves focus to the redeem button.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then

            Button4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Draws the receipt from pkahao, pjifen and pzongjifen, which Button5_Click sets before it
    ''' calls Print. The three values go at y = 30, 70 and 110, with dot lines between them.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim myfont As New Font("arial", 9)
        e.Graphics.DrawString(("卡号：" & pkahao), myfont, Brushes.Black, 10, 30)
        e.Graphics.DrawString(("."), myfont, Brushes.Black, 10, 50)
        e.Graphics.DrawString(("本次积分：" & pjifen), myfont, Brushes.Black, 10, 70)
        e.Graphics.DrawString(("."), myfont, Brushes.Black, 10, 90)

        e.Graphics.DrawString(("总积分：" & pzongjifen), myfont, Brushes.Black, 10, 110)
        e.Graphics.DrawString(("."), myfont, Brushes.Black, 10, 130)
    End Sub

    ''' <summary>
    ''' Saves a points entry. It inserts a xiaofei row, then sets the card's jifen to the old
    ''' balance plus the amount and its zongjifen to the old total plus the amount. It may then
    ''' recompute the card type and print a receipt, and finally clears the form for the next card.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If TextBox2.Text = "" Then MessageBox.Show("缺少卡数据!") : Exit Sub
        zongm = 0
        Try
            pkahao = TextBox2.Text
            pjifen = TextBox3.Text
            pzongjifen = FormatNumber(CDec(Label14.Text) + CDec(TextBox3.Text), 2)
            Dim str1 As String
            Dim str As String
            str = TextBox2.Text
            Dim m As Integer
            m = str.Length
            aa = str.Substring(0, 1)
            bb = str.Substring(m - 1, 1)
            Dim i As Integer
            For i = 1 To m - 2
                str1 = str1 & str(i)
            Next
            strr = str1
            Dim zs As New ConnectionInfo

            Dim con1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
            con1.Open()
            Dim com1 As New OleDbCommand
            com1.Connection = con1
            Dim kd, jj As String
            Dim jine As Decimal
            kd = zs.name
            jj = zs.jibie
            jine = CDec(TextBox3.Text)
            zhiban = kd
            Dim newjifen As String
            ' For example, Label14 "120.00" plus an amount of 30 gives "150.00" as the new balance
            ' text.
            newjifen = jine + CDec(Label14.Text)
            com1.CommandText = "insert into xiaofei(shijian,fangshi,cardkey,xiangmu,[money],zhiban,jifen,nam)" _
            & "values(#" & Convert.ToDateTime(Now.ToString) & "#,?,?,'0',?,?,'" & newjifen & "',?)"
            ' The five parameters must be added in the same order as the five "?" markers in the
            ' insert: fangshi, cardkey, money, zhiban and nam.
            com1.Parameters.AddWithValue("?", Label13.Text)
            com1.Parameters.AddWithValue("?", TextBox2.Text)
            com1.Parameters.AddWithValue("?", TextBox3.Text)
            com1.Parameters.AddWithValue("?", If(kd, ""))
            com1.Parameters.AddWithValue("?", If(na, ""))
            com1.ExecuteNonQuery()
            ' Clearing is needed because the update has a single "?", and without it the first
            ' parameter left over from the insert would be bound to it.
            com1.Parameters.Clear()
            com1.CommandText = "update huiyuanka set zongjifen='" & (jine + CDec(Label21.Text)) & "',jifen='" & newjifen & "' where cardkey=?"
            com1.Parameters.AddWithValue("?", TextBox2.Text)
            com1.ExecuteNonQuery()
            jj = zs.jibie
            ' When zs.jibie is "是", the card type is recomputed from the balance loaded at lookup
            ' plus this amount. For example, 80 + 20 gives 100, which is passed to
            ' CardTierCalculator.leixing, and the result is stored in yhfangshi. The cardkey
            ' parameter added for the previous update is reused here.
            If jj = "是" Then
                Dim leixin As String
                Dim bijiao As Integer
                bijiao = CInt(jifen) + CInt(TextBox3.Text)
                Dim zhekoum As New CardTierCalculator
                leixin = zhekoum.leixing(bijiao)
                com1.CommandText = "update huiyuanka set yhfangshi='" & leixin & "' where cardkey=?"
                com1.ExecuteNonQuery()
            End If
            MessageBox.Show("积分保存成功!")
            ' Printing has its own Try, so a printer or ziliao error is reported after the points
            ' are already saved and does not undo them.
            Try
                com1.Parameters.Clear()
                com1.CommandText = "select dayin from ziliao"
                Dim dr As OleDbDataReader
                dr = com1.ExecuteReader
                dr.Read()
                Dim daying As String
                daying = dr(0)
                dr.Close()
                ' The receipt is printed only when the first ziliao row's dayin setting equals
                ' this text.
                If Trim(daying) = "小票打印机" Then
                    PrintDocument1.Print()

                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

            con1.Close()
            con1.Dispose()
            prjin = CDec(TextBox3.Text)
            ' Clearing Label14 means a second save without a new lookup fails in CDec and ends in
            ' the outer Catch.
            TextBox3.Text = "0"
            TextBox2.Text = ""
            Label14.Text = ""
            TextBox2.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            yumoney = 0
            zongm = 1
            TextBox2.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' StrConv with Narrow turns full-width characters typed or scanned into the card box into
    ''' half-width ones. Reassigning Text puts the caret at the start, so it is moved back to the
    ''' end.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        TextBox2.Text = StrConv(TextBox2.Text, VbStrConv.Narrow)
        TextBox2.SelectionStart = Len(TextBox2.Text)
    End Sub
End Class
