Public Class テーブル内DbElement達マップ作成
    Public Sub テーブル内DbElement達マップ作成(ByRef テーブル内DbElement達マップ As Scripting.Dictionary, ByRef テーブル内通常Element項目名達マップ As Scripting.Dictionary, ByVal JoinC As Boolean)
    End Sub
End Class
