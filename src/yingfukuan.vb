' Keeps a payables ledger in the SQL Server table yingfu, where each row holds a time, a unit
' (danwei) and a signed money amount, and a unit's balance is the sum of its rows. Load fills
' ComboBox1 with the distinct units, shows every row in DataGrid1 and puts the grand total in
' Label5. Button4 narrows the grid and total to the unit in ComboBox1. Button6 and Button7 append
' a positive amount from TextBox4, Button1 appends it negated, and Button2 removes all rows of the
' unit. Each handler opens and closes its own connection, so no connection is shared between them.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class yingfukuan

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

    Dim dsc As New DataSet
    Dim cmc As New SqlDataAdapter

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Non-numeric input ends the click silently, before any connection is opened.
        If Not IsNumeric(TextBox4.Text) Then Exit Sub
        Dim str As New ConnectionInfo
        ' Payables live in the SQL Server catalog fuzhuang, which Load and Button4 read too.
        Dim strC As String = str.str & "initial catalog = fuzhuang"
        Dim CN As New SqlConnection(strC)
        Dim cmd As SqlCommand
        CN.Open()
        cmd = New SqlCommand
        cmd.Connection = CN
        ' The amount is stored negated, so entering 500 adds a row of -500 and lowers that unit's
        ' sum by 500.
        cmd.Parameters.Add("@m", SqlDbType.Money).Value = -(CDec(TextBox4.Text))
        ' The column type smalldatetime keeps the time only to the minute.
        cmd.Parameters.Add("@shi", SqlDbType.SmallDateTime).Value = Now
        ' The unit name is trimmed here and in Button2, Button6 and Button7, while Button4 filters
        ' with ComboBox1.Text exactly as shown.
        cmd.Parameters.Add("@danwei", SqlDbType.NVarChar).Value = Trim(ComboBox1.Text)
        cmd.CommandText = "insert into yingfu(shijian,danwei,money)values(@shi,@danwei,@m)"
        cmd.ExecuteNonQuery()
        MessageBox.Show("修改完成!")
        CN.Close()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            dsc.Clear()
            Dim str As New ConnectionInfo
            Dim cn As SqlConnection
            Dim dscc As DataSet
            Dim CmdS As SqlDataAdapter
            cn = New SqlConnection(str.str & "initial catalog = fuzhuang")
            Dim reader As SqlDataReader
            Dim sr As Decimal
            cn.Open()
            dscc = New DataSet
            cmc.SelectCommand = New SqlCommand
            cmc.SelectCommand.Connection = cn
            cmc.SelectCommand.Parameters.Add("@danwei", SqlDbType.NVarChar).Value = ComboBox1.Text
            ' CONVERT style 1 on money yields text with thousands separators and two decimals,
            ' e.g. 1234.5 becomes "1,234.50", so the grid's amount column holds strings.
            cmc.SelectCommand.CommandText = "select shijian as 时间,danwei as 单位,CONVERT(varchar(50),money,1) as 金额 from yingfu where danwei=@danwei"
            cmc.Fill(dscc, "yingfu")
            ' The grid is bound to a new DataSet on every click, so it shows only the rows of the
            ' unit just queried.
            DataGrid1.DataSource = dscc.Tables("yingfu")
            CmdS = New SqlDataAdapter
            CmdS.SelectCommand = New SqlCommand
            CmdS.SelectCommand.Connection = cn
            CmdS.SelectCommand.Parameters.Add("@danwei", SqlDbType.NVarChar).Value = ComboBox1.Text
            CmdS.SelectCommand.CommandText = "select sum(money) from yingfu where danwei=@danwei"
            reader = CmdS.SelectCommand.ExecuteReader()
            reader.Read()
            ' sum returns NULL when no row matches, which leaves the total at 0.
            If Not IsDBNull(reader(0)) Then sr = reader(0)
            reader.Close()
            ' For a unit with rows of 800 and -300, sr is 500 and the label reads 500 with two
            ' decimals followed by 元.
            Label5.Text = FormatNumber(sr, 2) & " 元"
            cn.Close()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub yingfukuan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim str As New ConnectionInfo
            Dim cn As SqlConnection
            Dim CmD As SqlDataAdapter
            Dim ds As DataSet
            Dim reader As SqlDataReader
            Dim sr As Decimal
            cn = New SqlConnection(str.str & "initial catalog = fuzhuang")
            cn.Open()
            CmD = New SqlDataAdapter
            CmD.SelectCommand = New SqlCommand
            CmD.SelectCommand.Connection = cn
            ' The unit list is built from the ledger itself, so a unit appears only once it has at
            ' least one row.
            CmD.SelectCommand.CommandText = "select DISTINCT danwei from yingfu ORDER BY danwei"
            ds = New DataSet
            CmD.Fill(ds, "yingfu")
            ComboBox1.DataSource = ds.Tables("yingfu")
            ComboBox1.DisplayMember = "danwei"
            Dim CmdS As SqlDataAdapter
            CmdS = New SqlDataAdapter
            CmdS.SelectCommand = New SqlCommand
            CmdS.SelectCommand.Connection = cn
            Dim dsc As DataSet
            dsc = New DataSet
            CmdS.SelectCommand.Parameters.Add("@danwei", SqlDbType.NVarChar).Value = ComboBox1.Text
            ' No WHERE clause, so the grid starts with every row of every unit.
            CmdS.SelectCommand.CommandText = "select danwei as 单位,CONVERT(varchar(50),money,1) as 应付金额 from yingfu"
            CmdS.Fill(dsc, "yingfu")
            DataGrid1.DataSource = dsc.Tables("yingfu")

            ' The same command is reused with new text while the connection is still open from
            ' Fill; the reader must be closed before cn.Close.
            CmdS.SelectCommand.CommandText = "select sum(money) from yingfu"
            reader = CmdS.SelectCommand.ExecuteReader()
            reader.Read()
            ' An empty table gives NULL here and the same total of 0.
            If Not IsDBNull(reader(0)) Then sr = reader(0)
            reader.Close()
            Label5.Text = FormatNumber(sr, 2) & " 元"
            cn.Close()
            cn.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim str As New ConnectionInfo
        Dim strC As String = str.str & "initial catalog = fuzhuang"
        Dim CN As New SqlConnection(strC)
        Dim cmd As SqlCommand
        CN.Open()
        cmd = New SqlCommand
        cmd.Connection = CN
        ' The amount is stored as entered, so a positive value raises the unit's balance.
        cmd.Parameters.Add("@m", SqlDbType.Money).Value = CDec(TextBox4.Text)
        cmd.Parameters.Add("@shi", SqlDbType.SmallDateTime).Value = Now
        cmd.Parameters.Add("@danwei", SqlDbType.NVarChar).Value = Trim(ComboBox1.Text)
        cmd.CommandText = "insert into yingfu(shijian,danwei,money)values(@shi,@danwei,@m)"
        cmd.ExecuteNonQuery()
        MessageBox.Show("保存完成!")
        CN.Close()

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If Not IsNumeric(TextBox4.Text) Then Exit Sub
        Dim str As New ConnectionInfo
        Dim strC As String = str.str & "initial catalog = fuzhuang"
        Dim CN As New SqlConnection(strC)
        Dim cmd As SqlCommand
        CN.Open()
        cmd = New SqlCommand
        cmd.Connection = CN
        cmd.Parameters.Add("@m", SqlDbType.Money).Value = CDec(TextBox4.Text)
        cmd.Parameters.Add("@shi", SqlDbType.SmallDateTime).Value = Now
        cmd.Parameters.Add("@danwei", SqlDbType.NVarChar).Value = Trim(ComboBox1.Text)
        cmd.CommandText = "insert into yingfu(shijian,danwei,money)values(@shi,@danwei,@m)"
        cmd.ExecuteNonQuery()
        MessageBox.Show("修改完成!")
        CN.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim str As New ConnectionInfo
        Dim strC As String = str.str & "initial catalog = fuzhuang"
        Dim CN As New SqlConnection(strC)
        Dim cmd As SqlCommand
        CN.Open()
        cmd = New SqlCommand
        cmd.Connection = CN
        cmd.Parameters.Add("@danwei", SqlDbType.NVarChar).Value = Trim(ComboBox1.Text)
        ' Every row of the unit is removed, its whole history included, so its balance drops to
        ' zero and it will not appear in the list the next time Load runs.
        cmd.CommandText = "delete yingfu where danwei=@danwei"
        cmd.ExecuteNonQuery()
        MessageBox.Show("删除完成!")
        CN.Close()
    End Sub
End Class
