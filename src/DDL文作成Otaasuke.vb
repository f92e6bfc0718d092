Public Class DDL文作成Otaasuke
    Public Sub DDL文作成()
    End Sub
End Class
