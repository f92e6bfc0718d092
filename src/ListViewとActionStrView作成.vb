Public Class ListViewとActionStrView作成
    Public Sub ListViewとActionStrView作成()
    End Sub
End Class
