''' <summary>
''' Card tiers by points total, named as the discount code knows them.
''' </summary>
Public Class CardTierCalculator
    Public Function leixing(ByVal points As Integer) As String
        If points >= 10000 Then Return "钻石卡"
        If points >= 5000 Then Return "白金卡"
        If points >= 2000 Then Return "金卡"
        If points >= 1000 Then Return "银卡"
        Return "普通卡"
    End Function
End Class
