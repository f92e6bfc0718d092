Public Class DbElementsマップ作成
    Public Sub DbElementsマップ作成(ByRef DbElement達マップ As Scripting.Dictionary)
    End Sub
End Class
