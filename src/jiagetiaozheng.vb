Imports System.Data.SqlClient
Public Class jiagetiaozheng

    ''' <summary>
    ''' Sets the danjia value of the kucun row whose bianhao matches TextBox1. It runs only when the
    ''' trimmed ConnectionInfo name is "sa" and TextBox3 is numeric, and otherwise returns with no
    ''' message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ZC As New ConnectionInfo
        Dim na As String = ZC.name
        If Trim(na) <> "sa" Then Exit Sub
        If Not IsNumeric(TextBox3.Text) Then Exit Sub
        Dim jjj, strjj As String
        jjj = ZC.str()
        ' The catalog is appended straight onto ZC.str(), so that string must already end with a
        ' separator.
        strjj = jjj & "initial catalog = fuzhuang"
        Dim basejj As New SqlConnection(strjj)
        basejj.Open()
        Dim ddjj As New SqlCommand
        ddjj.Connection = basejj
        ddjj.Parameters.Add("@ming", SqlDbType.NVarChar).Value = TextBox1.Text
        ddjj.Parameters.Add("@shou", SqlDbType.Money).Value = CDec(TextBox3.Text)
        ddjj.CommandText = "update kucun set danjia=@shou where bianhao=@ming"
        ' The affected-row count is ignored, so the success message shows even when no bianhao
        ' matches.
        ddjj.ExecuteNonQuery()
        MessageBox.Show("修改成功!")
        basejj.Close()
    End Sub


    ''' <summary>
    ''' Does the same update on shoujia from TextBox4, without Button1's "sa" name check.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Not IsNumeric(TextBox4.Text) Then Exit Sub
        Dim jjj, strjj As String
        Dim ZC As New ConnectionInfo
        jjj = ZC.str()
        strjj = jjj & "initial catalog = fuzhuang"
        Dim basejj As New SqlConnection(strjj)
        basejj.Open()
        Dim ddjj As New SqlCommand
        ddjj.Connection = basejj
        ddjj.Parameters.Add("@ming", SqlDbType.NVarChar).Value = TextBox1.Text
        ddjj.Parameters.Add("@shou", SqlDbType.Money).Value = CDec(TextBox4.Text)
        ddjj.CommandText = "update kucun set shoujia=@shou where bianhao=@ming"
        ddjj.ExecuteNonQuery()
        MessageBox.Show("修改成功!")
        basejj.Close()
    End Sub
End Class
