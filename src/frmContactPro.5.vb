Partial Public Class frmContactPro
    
End Class
