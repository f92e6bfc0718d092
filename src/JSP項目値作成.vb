Public Class JSP項目値作成
    Public Function JSP項目値作成(ByVal 行 As Object, ByVal dummy As Object, ByVal 種類 As String, ByVal 項目配列 As Object) As String
        Return ""
    End Function

    Public Function 項目値取得(ByVal 行 As Object, ByVal dummy As Object, ByVal 種類 As String, ByVal 項目配列 As Object) As String
        Return JSP項目値作成(行, dummy, 種類, 項目配列)
    End Function
End Class
