Public Class RegisterList作成
    Public Sub RegisterList作成()
    End Sub
End Class
