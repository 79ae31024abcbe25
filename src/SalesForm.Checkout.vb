' Settles the current sale, whose total is in Label7, and keeps running payment totals for a daily
' summary slip. Button1_Click asks for a payment code, and MenuItem2_Click fixes the code at 1.
' Both open an Access database through OleDb and, when a member card is entered, record a points
' purchase in xiaofei and update the card in huiyuanka. Both then hand off to dayin, which adds
' the sale to the per-method text totals and prints a receipt. MenuItem6 prints those totals
' through PrintDocument1_PrintPage. Other handlers look up a card's points ahead of checkout, set
' a discount rate, normalise typed text and write a control sequence to LPT1.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text

Partial Public Class SalesForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Shared between checkout and printing: pjifen keeps the last sale amount and pzongjifen the
    ''' card's new balance as text. The two summary fields are refilled each time the summary slip
    ''' prints.
    ''' </summary>
    Dim pjifen, pzongjifen, _summaryTime, _summaryCashier As String
    Dim _creditCustomer As String
    ''' <summary>
    ''' xianjin, yinhang, guazhang and chuzhi are per-method session totals held as decimal text.
    ''' Only dayin changes them, and nothing here resets them.
    ''' </summary>
    Dim xianjin As String
    Dim yinhang As String
    Dim guazhang As String
    Dim chuzhi As String
    ''' <summary>
    ''' Each checkout sets ppshishou to the full total and ppzhaoling to empty, so a sale counts as
    ''' paid exactly with no change.
    ''' </summary>
    Dim ppshishou, ppzhaoling As String

    ''' <summary>
    ''' All database steps here share one connection and one command, whose text and parameters are
    ''' replaced before each statement. Without a card, no table is written and only dayin runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        _creditCustomer = ""

        If Label7.Text = "" Or Label7.Text = "0" Then
            MessageBox.Show("没有未结账的销售单")
            bianhao.Focus()
        Else
            Dim myoledbcommand As OleDbCommand
            Dim myoledbconnection As OleDbConnection
            Dim dayin As String
            Dim myoledbdatareader As OleDbDataReader
            Dim myoledbdatareader1 As OleDbDataReader
            Dim fukuanfangshi As Integer
            Dim yuanjifen As String
            Dim fangshi, tishizhi, message, yhfangshi As String
            Dim jifen As String
            Dim card_num As String
            Dim nam As String
            Dim nam1 As String
            message = "请输入付款方式数字代码后按回车键   1 现金；  2 银行卡；  3 现金卡； 4 （欠款）挂账； 0 退出"
            tishizhi = "输入提示框！"
            fangshi = "1"
            ' A blank or non-numeric entry, Cancel included, reads as 0; 0 (退出) or any code
            ' outside 1 to 4 leaves the sale open before anything is written.
            fukuanfangshi = Val(InputBox(message, tishizhi, fangshi, 300, 100))
            If fukuanfangshi < 1 Or fukuanfangshi > 4 Then
                bianhao.Focus()
                Exit Sub
            End If
            ' A credit sale takes the customer name from ComboBox1 rather than prompting for it.
            If fukuanfangshi = 4 Then
                _creditCustomer = ComboBox1.Text
            End If
            ppshishou = Label7.Text
            ppzhaoling = ""
            myoledbconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
            myoledbconnection.Open()
            myoledbcommand = New OleDbCommand
            myoledbcommand.Connection = myoledbconnection
            myoledbcommand.CommandText = "select dayin from ziliao"
            myoledbdatareader = myoledbcommand.ExecuteReader()
            If myoledbdatareader.Read() Then
                dayin = myoledbdatareader(0)
            End If
            myoledbdatareader.Close()
            pjifen = Label7.Text

            card_num = TextBox1.Text
            Dim yonghu2 As New ConnectionInfo()
            nam = yonghu2.name()
            ' Points are recorded only when the card box is visible and not empty.
            If TextBox1.Visible = True And TextBox1.Text <> "" Then
                Try
                    ' RadioButton2 decides whether the typed value is matched against dianhua or
                    ' cardkey. The same choice drives both updates below.
                    If RadioButton2.Checked = True Then
                        myoledbcommand.CommandText = "select jifen,cardkey from huiyuanka where dianhua=?"
                    Else
                        myoledbcommand.CommandText = "select jifen,cardkey from huiyuanka where cardkey=?"
                    End If
                    myoledbcommand.Parameters.Clear()
                    myoledbcommand.Parameters.AddWithValue("?", TextBox1.Text)
                    myoledbdatareader1 = myoledbcommand.ExecuteReader()
                    ' When no card matches, Read returns False and reading column 0 throws. The
                    ' catch then treats the balance as 0, and card_num keeps the typed text.
                    myoledbdatareader1.Read()
                    yuanjifen = myoledbdatareader1(0)
                    card_num = myoledbdatareader1(1)
                    myoledbdatareader1.Close()
                Catch ex As Exception
                    yuanjifen = "0"
                    myoledbdatareader1.Close()
                End Try
                Label24.Text = yuanjifen
                yhfangshi = ""
                fangshi = "积分卡"
                ' The new balance is the sale amount plus the old points. For example, 300 +
                ' 120.50 = 420.50. jifen is set to it below, and the sale amount is added to
                ' zongjifen.
                jifen = CDec(Label7.Text) + CDec(yuanjifen)
                Label23.Text = "总积分：" & FormatNumber(CDec(yuanjifen) + CDec(Label7.Text), 2)
                pzongjifen = FormatNumber(CDec(yuanjifen) + CDec(Label7.Text), 2)
                ' Jet's OLE DB provider binds ? placeholders by position, not by name, so the Add
                ' calls must follow the column order: shijian, fangshi, cardkey, [money], zhiban,
                ' jifen, nam, with xiangmu given as the literal '0'. Here [money] and jifen both
                ' receive the sale amount, zhiban the cashier name, and nam the empty yhfangshi.
                myoledbcommand.CommandText = "insert into xiaofei(shijian,fangshi,cardkey,xiangmu,[money],zhiban,jifen,nam)values(?,?,?,'0',?,?,?,?)"
                myoledbcommand.Parameters.Clear()
                myoledbcommand.Parameters.Add("?", OleDbType.Date).Value = Convert.ToDateTime(Now().ToString())
                myoledbcommand.Parameters.AddWithValue("?", fangshi)
                myoledbcommand.Parameters.AddWithValue("?", card_num)
                myoledbcommand.Parameters.AddWithValue("?", Label7.Text)
                myoledbcommand.Parameters.AddWithValue("?", If(nam, ""))
                myoledbcommand.Parameters.AddWithValue("?", Label7.Text)
                myoledbcommand.Parameters.AddWithValue("?", yhfangshi)
                myoledbcommand.ExecuteNonQuery()
                ' zongjifen grows by the sale amount, while jifen is overwritten with the computed
                ' balance. For example, a 300 sale on a 120.50 balance adds 300 to zongjifen and
                ' sets jifen to 420.50.
                If RadioButton2.Checked = True Then
                    myoledbcommand.CommandText = "update huiyuanka set zongjifen=zongjifen+?,jifen=? where dianhua=?"
                    myoledbcommand.Parameters.Clear()
                    myoledbcommand.Parameters.AddWithValue("?", CDec(Label7.Text))
                    myoledbcommand.Parameters.AddWithValue("?", jifen)
                    myoledbcommand.Parameters.AddWithValue("?", TextBox1.Text)
                    myoledbcommand.ExecuteNonQuery()
                Else
                    myoledbcommand.CommandText = "update huiyuanka set zongjifen=zongjifen+?,jifen=? where cardkey=?"
                    myoledbcommand.Parameters.Clear()
                    myoledbcommand.Parameters.AddWithValue("?", CDec(Label7.Text))
                    myoledbcommand.Parameters.AddWithValue("?", jifen)
                    myoledbcommand.Parameters.AddWithValue("?", TextBox1.Text)
                    myoledbcommand.ExecuteNonQuery()
                End If
                ' The tier step runs only when ConnectionInfo.jibie returns "是". The text
                ' CardTierCalculator.leixing gives for the new balance is stored in the card's
                ' yhfangshi.
                nam1 = yonghu2.jibie()
                If nam1 = "是" Then
                    Dim bijiao As Integer
                    Dim zhekouleixing As String
                    ' CInt rounds each part before adding, with halves going to the even
                    ' neighbour. So "120.50" becomes 120 and the tier is chosen from 420 rather
                    ' than 420.50.
                    bijiao = CInt(yuanjifen) + CInt(Label7.Text)
                    Dim zhekou As CardTierCalculator = New CardTierCalculator()
                    zhekouleixing = zhekou.leixing(bijiao)
                    If RadioButton2.Checked = True Then
                        myoledbcommand.CommandText = "update huiyuanka set yhfangshi=? where dianhua=?"
                        myoledbcommand.Parameters.Clear()
                        myoledbcommand.Parameters.AddWithValue("?", If(zhekouleixing, ""))
                        myoledbcommand.Parameters.AddWithValue("?", TextBox1.Text)
                        myoledbcommand.ExecuteNonQuery()
                    Else
                        myoledbcommand.CommandText = "update huiyuanka set yhfangshi=? where cardkey=?"
                        myoledbcommand.Parameters.Clear()
                        myoledbcommand.Parameters.AddWithValue("?", If(zhekouleixing, ""))
                        myoledbcommand.Parameters.AddWithValue("?", TextBox1.Text)
                        myoledbcommand.ExecuteNonQuery()
                    End If
                End If
            End If
            myoledbconnection.Close()
            myoledbconnection.Dispose()

            myoledbconnection.Close()
            myoledbconnection.Dispose()
            ' Clears the card tier label, the discount rate and the unit price left from this sale
            ' before totals are added and the receipt prints.
            Label17.Text = ""
            Label29.Text = ""
            danjia.Text = ""
            ' Me is required because the local String named dayin, declared above, hides the
            ' method inside this handler.
            Me.dayin(fukuanfangshi)
        End If
    End Sub
    Private Sub danjia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles danjia.GotFocus
        ' Switches the IME off whenever the price box gets focus, so digits go in directly.
        danjia.ImeMode = ImeMode.Off
    End Sub
    Private Sub danjia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles danjia.KeyPress
        ' Enter moves on to the quantity box.
        If e.KeyChar = Chr(13) Then
            shuliang.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The time and cashier are taken at print time and kept in _summaryTime and _summaryCashier.
    ''' Coordinates are in the printer's default hundredths of an inch, and HasMorePages stays
    ''' False, so the slip is one page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim printfont9 As New Font("宋体", 9)
        Dim printfont13 As New Font("宋体", 13)
        Dim ki As ConnectionInfo
        e.Graphics.DrawString("销售日结单", printfont13, Brushes.Black, 70, 30)
        _summaryTime = Now.ToString
        ki = New ConnectionInfo()
        _summaryCashier = ki.name()
        e.Graphics.DrawString("日期：" & _summaryTime, printfont13, Brushes.Black, 50, 60)
        e.Graphics.DrawString("收银员：" & _summaryCashier, printfont13, Brushes.Black, 50, 80)
        e.Graphics.DrawString("--------------------------------------------------------", printfont13, Brushes.Black, 50, 100)
        e.Graphics.DrawString("现金：" & xianjin, printfont13, Brushes.Black, 50, 120)
        e.Graphics.DrawString("银行卡：" & yinhang, printfont13, Brushes.Black, 50, 150)
        e.Graphics.DrawString("挂账：" & guazhang, printfont13, Brushes.Black, 50, 180)
        e.Graphics.DrawString("优惠：" & _discount, printfont13, Brushes.Black, 50, 210)
        e.Graphics.DrawString("现金卡：" & chuzhi, printfont13, Brushes.Black, 50, 238)
    End Sub
    ''' <summary>
    ''' Sets the discount rate for the current sale as a whole-number percentage of list price, for
    ''' example 85. Only Label29 changes here.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim tishizhi, message, xiabiao As String
        Dim canshu As Integer
        message = "请输入打折比例 如：85 代表原价的85% 即85折，输入完成按回车键！ "
        tishizhi = "输入提示框！"
        xiabiao = ""
        ' Blank or non-numeric input, Cancel included, keeps the discount as it was; a fraction
        ' such as 85.5 is rounded by CInt.
        xiabiao = InputBox(message, tishizhi, xiabiao, 300, 100)
        If Not IsNumeric(xiabiao) Then bianhao.Focus() : Exit Sub
        ' The string converts to Integer as CInt would, so a value beyond Integer range raises an
        ' OverflowException that this handler does not catch.
        canshu = xiabiao
        Label29.Text = canshu
        bianhao.Focus()
    End Sub
    ''' <summary>
    ''' Follows Button1_Click's flow but with the payment code fixed at 1, so no code is asked for
    ''' and the sale always goes into the cash total.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        _creditCustomer = ""
        If Label7.Text = "" Or Label7.Text = "0" Then
            MessageBox.Show("没有未结账的销售单")
            bianhao.Focus()
        Else
            Dim myoledbcommand As OleDbCommand
            Dim myoledbconnection As OleDbConnection
            Dim dayin As String
            Dim myoledbdatareader As OleDbDataReader
            Dim myoledbdatareader1 As OleDbDataReader
            Dim fukuanfangshi As Integer
            Dim yuanjifen As String
            Dim fangshi, tishizhi, message, yhfangshi As String
            Dim jifen As String
            Dim card_num As String
            Dim nam As String
            message = "请输入付款方式数字代码后按回车键   1 现金；  2 银行卡；  3 现金卡； 4 挂账； 0 退出"
            tishizhi = "输入提示框！"
            fangshi = "1"
            fukuanfangshi = 1
            If fukuanfangshi = 4 Then
                _creditCustomer = InputBox("请输入客户名称", tishizhi, "", 300, 100)
            End If
            ppshishou = Label7.Text
            ppzhaoling = ""
            myoledbconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
            myoledbconnection.Open()
            myoledbcommand = New OleDbCommand
            myoledbcommand.Connection = myoledbconnection
            myoledbcommand.CommandText = "select dayin from ziliao"
            myoledbdatareader = myoledbcommand.ExecuteReader()
            If myoledbdatareader.Read() Then
                dayin = myoledbdatareader(0)
            End If
            myoledbdatareader.Close()
            pjifen = Label7.Text
            card_num = TextBox1.Text
            Dim yonghu1 As New ConnectionInfo()
            nam = yonghu1.name()
            If TextBox1.Visible = True And TextBox1.Text <> "" Then
                Try
                    ' The lookup follows RadioButton2 as Button1_Click does; the record and the
                    ' update below use the card key it finds, and no tier update follows.
                    If RadioButton2.Checked = True Then
                        myoledbcommand.CommandText = "select jifen,cardkey from huiyuanka where dianhua=?"
                    Else
                        myoledbcommand.CommandText = "select jifen,cardkey from huiyuanka where cardkey=?"
                    End If
                    myoledbcommand.Parameters.Clear()
                    myoledbcommand.Parameters.AddWithValue("?", TextBox1.Text)
                    myoledbdatareader1 = myoledbcommand.ExecuteReader()
                    myoledbdatareader1.Read()
                    yuanjifen = myoledbdatareader1(0)
                    card_num = myoledbdatareader1(1)
                    myoledbdatareader1.Close()
                Catch ex As Exception
                    yuanjifen = "0"
                    myoledbdatareader1.Close()
                End Try
                Label24.Text = yuanjifen
                yhfangshi = ""
                fangshi = "积分卡"
                jifen = CDec(Label7.Text) + CDec(yuanjifen)
                Label23.Text = "总积分：" & FormatNumber(CDec(yuanjifen) + CDec(Label7.Text), 2)
                pzongjifen = FormatNumber(CDec(yuanjifen) + CDec(Label7.Text), 2)
                myoledbcommand.CommandText = "insert into xiaofei(shijian,fangshi,cardkey,xiangmu,[money],zhiban,jifen,nam)values(?,?,?,'0',?,?,?,?)"
                myoledbcommand.Parameters.Clear()
                ' Here the time goes in as text from CStr(Now()), leaving the provider to convert
                ' it for shijian. Button1_Click instead passes a typed Date.
                myoledbcommand.Parameters.AddWithValue("?", CStr(Now()))
                myoledbcommand.Parameters.AddWithValue("?", fangshi)
                myoledbcommand.Parameters.AddWithValue("?", card_num)
                myoledbcommand.Parameters.AddWithValue("?", Label7.Text)
                myoledbcommand.Parameters.AddWithValue("?", If(nam, ""))
                myoledbcommand.Parameters.AddWithValue("?", Label7.Text)
                myoledbcommand.Parameters.AddWithValue("?", yhfangshi)
                myoledbcommand.ExecuteNonQuery()
                ' The update matches on the card key read back by the lookup, so an entry by phone
                ' number still updates its card. If the lookup failed, card_num is the typed text.
                myoledbcommand.CommandText = "update huiyuanka set zongjifen=zongjifen+?,jifen=? where cardkey=?"
                myoledbcommand.Parameters.Clear()
                myoledbcommand.Parameters.AddWithValue("?", CDec(Label7.Text))
                myoledbcommand.Parameters.AddWithValue("?", jifen)
                myoledbcommand.Parameters.AddWithValue("?", card_num)
                myoledbcommand.ExecuteNonQuery()
            End If
            myoledbconnection.Close()
            myoledbconnection.Dispose()

            myoledbconnection.Close()
            myoledbconnection.Dispose()
            Me.dayin(fukuanfangshi)
        End If
    End Sub
    ''' <summary>
    ''' On Enter, shows the card's lifetime points (zongjifen) in Label24 and its tier text in
    ''' Label17, then returns focus to the item code box. A database error or a null column shows
    ''' 卡数据错误 and keeps focus in the card box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            Try
                pjifen = Label7.Text
                Dim card_num As String
                card_num = TextBox1.Text
                Dim mr As ConnectionInfo
                Dim myoledbconnection As OleDbConnection
                Dim myoledbcommand As OleDbCommand
                Dim myoledbdatareader As OleDbDataReader
                Dim nam As String
                Dim zongjifen, yhfangshi As String
                mr = New ConnectionInfo()
                myoledbconnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
                myoledbconnection.Open()
                myoledbcommand = New OleDbCommand
                myoledbcommand.Connection = myoledbconnection
                nam = mr.name()
                If RadioButton2.Checked = True Then
                    myoledbcommand.CommandText = "select zongjifen,yhfangshi from huiyuanka where dianhua=?"
                Else
                    myoledbcommand.CommandText = "select zongjifen,yhfangshi from huiyuanka where cardkey=?"
                End If
                myoledbcommand.Parameters.AddWithValue("?", TextBox1.Text)
                myoledbdatareader = myoledbcommand.ExecuteReader()
                ' If several rows match, the last row's values remain. With no match, both stay
                ' Nothing and the labels become empty.
                While myoledbdatareader.Read()
                    zongjifen = myoledbdatareader(0)
                    yhfangshi = myoledbdatareader(1)
                End While
                myoledbdatareader.Close()
                Label24.Text = zongjifen
                Label17.Text = yhfangshi
                myoledbconnection.Close()
                myoledbconnection.Dispose()
                bianhao.Focus()
            Catch ex As Exception
                MessageBox.Show("卡数据错误")
                TextBox1.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens LPT1 through a raw Win32 handle from CreateFile and writes a fixed five-character
    ''' sequence to it. A result of -1 is the invalid-handle value CreateFile returns on failure.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim SysHandle As IntPtr ' 文件句柄
        ' The port is opened without sharing, so this fails while another process holds LPT1.
        SysHandle = CreateFile("LPT1", GENERIC_READ Or GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, 0)
        If SysHandle.ToInt32 = -1 Then
            MsgBox("没有连接打印机或者打印机端口不是LPT1")
            Exit Sub
        End If
        Dim Fs As New IO.FileStream(SysHandle, IO.FileAccess.ReadWrite)
        Dim myr As New IO.StreamWriter(Fs, Encoding.Default)
        With myr
            ' Encoding.Default maps characters through the system ANSI code page, so the four
            ' values below 128 go out unchanged as single bytes.
            .Write(Chr(27).ToString + Chr(112).ToString + Chr(0).ToString + Chr(60).ToString + Chr(255).ToString)
        End With
        ' Closing the writer flushes the sequence to the port before the stream is closed.
        myr.Close()
        Fs.Close()
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Selecting a ComboBox2 entry sends focus back to the item code box.
        bianhao.Focus()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' StrConv Narrow turns full-width characters, such as digits typed through an IME, into
        ' half-width ones. Reassigning Text sends the caret to the start, so it is moved back to
        ' the end. Any second TextChanged pass finds nothing left to convert.
        TextBox1.Text = StrConv(TextBox1.Text, VbStrConv.Narrow)
        TextBox1.SelectionStart = Len(TextBox1.Text)
    End Sub
    Private Sub danjia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles danjia.TextChanged
        ' Applies the same half-width normalisation to the unit price box.
        danjia.Text = StrConv(danjia.Text, VbStrConv.Narrow)
        danjia.SelectionStart = Len(danjia.Text)
    End Sub

    ''' <summary>
    ''' Adds the sale total to the payment of its code (1 现金, 2 银行卡, 3 现金卡, 4 挂账) and the
    ''' sale's discount to _discount, then prints the receipt, which closes the sale. Code 0 (退出)
    ''' or any other code prints nothing.
    ''' </summary>
    Private Sub dayin(ByVal fangshi As Integer)
        ' Each total is converted from its text, added to the sale total and stored back as text.
        ' For example, yinhang "200" and a 45.5 sale give "245.5".
        Select Case fangshi
            Case 1
                xianjin = CDec(xianjin) + CDec(Label7.Text)
            Case 2
                yinhang = CDec(yinhang) + CDec(Label7.Text)
            Case 3
                chuzhi = CDec(chuzhi) + CDec(Label7.Text)
            Case 4
                guazhang = CDec(guazhang) + CDec(Label7.Text)
            Case Else
                Exit Sub
        End Select
        _discount = CDec(_discount) + CDec(Label19.Text)
        ' Print runs the page handler before returning, so the receipt draws with the totals
        ' already updated.
        PrintDocument4.Print()
    End Sub

    ''' <summary>
    ''' Prints the daily summary slip with the payment totals of this session.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        ' The summary reflects the totals at this moment, and printing it leaves them as they are,
        ' so a later print includes every sale since.
        PrintDocument1.Print()
    End Sub

End Class
