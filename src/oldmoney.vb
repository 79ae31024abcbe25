''' <summary>
''' MemberCardPointsForm keeps one of these and calls nothing on it.
''' </summary>
Public Class oldmoney
End Class
