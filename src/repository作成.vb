Public Class repository作成
    Public Sub TblRepository作成()
    End Sub
End Class
