Imports System.Data.OleDb
Public Class CardIssueForm

    ''' <summary>
    ''' Issues a new card from the form fields. It checks permission for the type "现金卡" against the
    ''' current user name and rejects an empty card number. It then counts the existing rows with
    ''' that card number and inserts only when the count is zero. TextBox2_KeyPress repeats these
    ''' same steps when Enter is pressed, so a change here must be copied there.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim zh As New ConnectionInfo

            ' Only the type "现金卡" is checked. Any other combo text skips the name check, and only
            ' a user whose trimmed name is "001" may issue this type.
            If Trim(ComboBox1.Text) = "现金卡" Then
                Dim userName As String = zh.name
                If Trim(userName) <> "001" Then
                    MessageBox.Show("没有发卡的权限")
                    Exit Sub
                End If
            End If
            ' The text is not trimmed, so a card number made only of spaces passes this check.
            If TextBox2.Text = "" Then
                MessageBox.Show("卡号不能为空！")
                Exit Sub
            End If
            '用OleDbConnection对象和Connection字符串连接数据库的。
            Dim sqlconnection1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
            sqlconnection1.Open()
            Dim mhuiyuanka As OleDbCommand = New OleDbCommand
            mhuiyuanka.Connection = sqlconnection1
            Dim newtime As Date = Now
            ' The date is formatted with the current culture and later placed between # delimiters
            ' as the shengri value.
            Dim sdate As String = DateTimePicker1.Value.ToString
            Dim cardleixingt As String = "普通卡"

            '检查是否已存在
            mhuiyuanka.CommandText = "select count(cardkey) from huiyuanka where cardkey=?"
            ' OleDb binds ? placeholders by position, not by name, so the parameter name is only a
            ' label.
            mhuiyuanka.Parameters.AddWithValue("@cardkey", TextBox2.Text)
            Dim thereader As OleDbDataReader = mhuiyuanka.ExecuteReader
            thereader.Read()
            ' count() always returns one row, so Read succeeds even when no card matches, and
            ' thecount is then 0.
            Dim thecount As Integer = thereader.Item(0)
            thereader.Close()
            '存在
            If thecount > 0 Then
                Label14.Text = "此卡已存在"
                sqlconnection1.Close()
                Exit Sub
            End If

            ' Clearing is needed because the insert reuses this command. Otherwise the old cardkey
            ' value would fill the first ? and shift every later value by one.
            mhuiyuanka.Parameters.Clear()
            ' The nine ? placeholders are filled in the order of the nine AddWithValue calls
            ' below. zhekou gets '100'; zhengjian, youhui and bumen get '0'; jzriqi gets the
            ' current time; yhfangshi gets "普通卡" as literal text. For example, name, cardkey,
            ' cardmoney, dianhua and leixing fill the first five ? in that order.
            mhuiyuanka.CommandText = "insert into huiyuanka([name],cardkey,zhekou,cardmoney,zhengjian,dianhua,youhui,leixing,cardvalue,jifen,zongjifen,jzriqi,yhfangshi,bumen,shengri,beizhu)" & "values(?,?,'100',?,'0',?,'0',?,?,?,?,'" & newtime & "','" & cardleixingt & "','0',#" & sdate & "#,?)"
            mhuiyuanka.Parameters.AddWithValue("@name", TextBox3.Text)
            mhuiyuanka.Parameters.AddWithValue("@cardkey", TextBox2.Text)
            ' TextBox8 fills both cardmoney and cardvalue, and TextBox6 below fills both jifen and
            ' zongjifen, so a new card starts with equal values in each pair.
            mhuiyuanka.Parameters.AddWithValue("@cardmoney", TextBox8.Text)
            mhuiyuanka.Parameters.AddWithValue("@dianhua", TextBox4.Text)
            mhuiyuanka.Parameters.AddWithValue("@leixing", ComboBox1.Text)
            mhuiyuanka.Parameters.AddWithValue("@cardvalue", TextBox8.Text)
            mhuiyuanka.Parameters.AddWithValue("@jifen", TextBox6.Text)
            mhuiyuanka.Parameters.AddWithValue("@zongjifen", TextBox6.Text)
            mhuiyuanka.Parameters.AddWithValue("@beizhu", TextBox1.Text)
            mhuiyuanka.ExecuteNonQuery()
            sqlconnection1.Close()
            ' Only the card number, name and phone are cleared; type, amount, points and remark
            ' stay in place for the next card.
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = ""

            MessageBox.Show("发卡成功!")
            Label14.Text = ""
            TextBox2.Focus()
            sqlconnection1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pressing Enter (character 13) in the card number box issues the card exactly as Button1
    ''' does.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Chr(13) Then
            Try
                Dim zh As New ConnectionInfo

                If Trim(ComboBox1.Text) = "现金卡" Then
                    Dim userName As String = zh.name
                    If Trim(userName) <> "001" Then
                        MessageBox.Show("没有发卡的权限")
                        Exit Sub
                    End If
                End If
                If TextBox2.Text = "" Then
                    MessageBox.Show("卡号不能为空！")
                    Exit Sub
                End If
                '用OleDbConnection对象和Connection字符串连接数据库的。
                Dim sqlconnection1 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
                sqlconnection1.Open()
                Dim mhuiyuanka As OleDbCommand = New OleDbCommand
                mhuiyuanka.Connection = sqlconnection1
                Dim newtime As Date = Now
                Dim sdate As String = DateTimePicker1.Value.ToString
                Dim cardleixingt As String = "普通卡"

                '检查是否已存在
                mhuiyuanka.CommandText = "select count(cardkey) from huiyuanka where cardkey=?"
                mhuiyuanka.Parameters.AddWithValue("@cardkey", TextBox2.Text)
                Dim thereader As OleDbDataReader = mhuiyuanka.ExecuteReader
                thereader.Read()
                Dim thecount As Integer = thereader.Item(0)
                thereader.Close()
                '存在
                If thecount > 0 Then
                    Label14.Text = "此卡已存在"
                    sqlconnection1.Close()
                    Exit Sub
                End If

                mhuiyuanka.Parameters.Clear()
                mhuiyuanka.CommandText = "insert into huiyuanka([name],cardkey,zhekou,cardmoney,zhengjian,dianhua,youhui,leixing,cardvalue,jifen,zongjifen,jzriqi,yhfangshi,bumen,shengri,beizhu)" & "values(?,?,'100',?,'0',?,'0',?,?,?,?,'" & newtime & "','" & cardleixingt & "','0',#" & sdate & "#,?)"
                mhuiyuanka.Parameters.AddWithValue("@name", TextBox3.Text)
                mhuiyuanka.Parameters.AddWithValue("@cardkey", TextBox2.Text)
                mhuiyuanka.Parameters.AddWithValue("@cardmoney", TextBox8.Text)
                mhuiyuanka.Parameters.AddWithValue("@dianhua", TextBox4.Text)
                mhuiyuanka.Parameters.AddWithValue("@leixing", ComboBox1.Text)
                mhuiyuanka.Parameters.AddWithValue("@cardvalue", TextBox8.Text)
                mhuiyuanka.Parameters.AddWithValue("@jifen", TextBox6.Text)
                mhuiyuanka.Parameters.AddWithValue("@zongjifen", TextBox6.Text)
                mhuiyuanka.Parameters.AddWithValue("@beizhu", TextBox1.Text)
                mhuiyuanka.ExecuteNonQuery()
                sqlconnection1.Close()
                TextBox2.Text = ""
                TextBox3.Text = ""
                TextBox4.Text = ""

                MessageBox.Show("发卡成功!")
                Label14.Text = ""
                TextBox2.Focus()
                sqlconnection1.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes the card whose number is in TextBox2. It first reads the faka column of the yonghu
    ''' row whose xingming equals the current user name, then asks for confirmation.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try

            Dim zh As New ConnectionInfo
            '用OleDbConnection对象和Connection字符串连接数据库的。
            Dim sqlconnection2 As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
            sqlconnection2.Open()
            '求限制
            Dim mdaoru As OleDbCommand = New OleDbCommand
            mdaoru.Connection = sqlconnection2
            Dim faka As Integer
            Dim userName As String = zh.name
            Dim miyaor As OleDbCommand = New OleDbCommand
            miyaor.Connection = sqlconnection2
            miyaor.CommandText = "select faka from yonghu where xingming=?"
            miyaor.Parameters.AddWithValue("@xingming", userName)
            Dim fakareader As OleDbDataReader = miyaor.ExecuteReader
            fakareader.Read()
            ' If no yonghu row matches, Read returns False and reading the item throws; the Catch
            ' then shows the exception.
            faka = fakareader.Item(0)
            fakareader.Close()
            ' A faka value of 0 denies the delete; any other value allows it.
            If faka = 0 Then
                MessageBox.Show("没有权限")
                sqlconnection2.Close()
                sqlconnection2.Dispose()
                Exit Sub
            Else
                If MessageBox.Show("数据删除后有可能会无法恢复，是否确认删除？", "", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    sqlconnection2.Close()
                    Exit Sub
                End If

                mdaoru.CommandText = "delete from huiyuanka where cardkey=?"
                ' Deleting a number that does not exist affects no rows, and the success message
                ' is still shown.
                mdaoru.Parameters.AddWithValue("@cardkey", TextBox2.Text)
                mdaoru.ExecuteNonQuery()
                MessageBox.Show("删除成功！")
                sqlconnection2.Close()
                sqlconnection2.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears a card's points in two steps. It writes a log row into fanhuanjilu, then sets jifen
    ''' to '0' on huiyuanka for the card in TextBox2. An empty card number makes the method return
    ''' without doing anything.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TextBox2.Text = "" Then
            Exit Sub
        End If
        Dim sqlconnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=d:\Data\zyjxc.mdb")
        sqlconnection.Open()
        Dim macmd As OleDbCommand = New OleDbCommand
        macmd.Connection = sqlconnection
        Dim jifen As String = ""
        Dim xiangmu As String = "0"
        ' The variable named jifen (an empty string) fills the xiangmu column, and the variable
        ' named xiangmu ("0") fills fanhuanjifen. The current time goes in shijian between #
        ' delimiters.
        macmd.CommandText = "insert into fanhuanjilu(shijian,kahao,xiangmu,fanhuanjifen)values(#" & Convert.ToDateTime((Now).ToString) & "#,?,'" & jifen & "','" & xiangmu & "')"
        macmd.Parameters.AddWithValue("@kahao", TextBox2.Text)
        macmd.ExecuteNonQuery()

        macmd.Parameters.Add("@xjifen", SqlDbType.Decimal).Value = 0
        ' The single ? is bound by position to the first parameter, @kahao, which is still in the
        ' collection from the insert. So the update targets the same card as the log row.
        macmd.CommandText = "update huiyuanka set jifen='" & xiangmu & "' where cardkey=?"
        macmd.ExecuteNonQuery()
        sqlconnection.Close()
        sqlconnection.Dispose()
        MessageBox.Show("积分清零完成")
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' StrConv with vbNarrow turns full-width characters into half-width ones, so full-width
        ' digits typed through an input method become ordinary digits.
        TextBox2.Text = StrConv(TextBox2.Text, vbNarrow)
        ' Assigning Text moves the caret to the start, so this puts it back at the end and typing
        ' continues normally.
        TextBox2.SelectionStart = Len(TextBox2.Text)
    End Sub

End Class
