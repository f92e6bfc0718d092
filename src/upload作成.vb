Public Class upload作成
    Public Sub TblUpload作成()
    End Sub
End Class
