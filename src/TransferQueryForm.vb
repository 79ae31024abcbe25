''' <summary>
''' Shows stock transfers from the SQL Server catalog fuzhuang in a grid for a chosen date range,
''' opening and closing a connection for each query.
''' </summary>
Public Class TransferQueryForm
    Inherits System.Windows.Forms.Form

    Private Sub TransferQueryForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Lists transfers whose time falls from 00:00:00 on the start date through 23:59:59 on the end
    ''' date. Picking the 5th to the 7th covers three whole days. A start after the end returns no
    ''' rows.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim zhucebiao As New ConnectionInfo
        Dim near, strConnection As String
        ' The appended catalog text parses only if the string returned by str() ends with a
        ' separator such as a semicolon.
        near = zhucebiao.str()
        strConnection = near & "initial catalog = fuzhuang"
        Dim myConnection As New SqlClient.SqlConnection(strConnection)
        myConnection.Open()
        ' Only the picker's date is kept; its time of day is replaced with midnight.
        Dim dayy As Date = New DateTime(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, DateTimePicker1.Value.Day, 0, 0, 0)
        ' SQL Server datetime keeps milliseconds, so a transfer stamped 23:59:59.5 on the end date
        ' falls outside the range.
        Dim jdd As DateTime = New DateTime(DateTimePicker2.Value.Year, DateTimePicker2.Value.Month, DateTimePicker2.Value.Day, 23, 59, 59)
        Dim pAdapter1 As New SqlClient.SqlDataAdapter
        Dim pCommand1 As New SqlClient.SqlCommand
        pCommand1.Connection = myConnection
        pAdapter1.SelectCommand = pCommand1
        Dim myDataSet As New DataSet
        pCommand1.Parameters.Add("@day", SqlDbType.DateTime).Value = dayy
        pCommand1.Parameters.Add("@jd", SqlDbType.DateTime).Value = jdd
        ' CONVERT style 20 renders the time as yyyy-mm-dd hh:mi:ss. Every converted column reaches
        ' the grid as text, so the grid sorts and shows those values as strings.
        pCommand1.CommandText = "select CONVERT(varchar(50),shijian,20) AS 时间,bianhao as 编号,CONVERT(varchar(50),shuliang,1) as 数量,CONVERT(varchar(50),money,1) as 金额,leixing as 类型,cangku as 仓库,duifangcangku as 对方仓库 from tiaohuo where shijian>=@day and shijian<=@jd"
        pAdapter1.Fill(myDataSet, "tiaohuo")
        DataGrid1.DataSource = myDataSet
        ' Binding to the member tiaohuo shows that table's rows directly instead of the DataSet's
        ' table list.
        DataGrid1.SetDataBinding(myDataSet, "tiaohuo")
        myConnection.Close()
        myConnection.Dispose()
    End Sub
End Class
