Partial Public Class ds_Antrieb
End Class
