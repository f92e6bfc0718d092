Public Class templateなどOtaasuke
    Public Sub templateなど_()
    End Sub
End Class
