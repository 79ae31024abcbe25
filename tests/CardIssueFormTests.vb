Public Class CardIssueFormTests
    Implements IDisposable
    Private ReadOnly h As New Harness

    Public Sub Dispose() Implements IDisposable.Dispose
        h.Dispose()
    End Sub

    <Fact>
    Public Sub CardNumberBoxTurnsFullWidthIntoHalfWidth()
        Dim form = h.Open(Of CardIssueForm)()
        form.TextBox2.Text = "ＡＢ１２３"
        Assert.Equal("AB123", form.TextBox2.Text)
    End Sub
End Class
