Partial Public Class CLS_Main

End Class
