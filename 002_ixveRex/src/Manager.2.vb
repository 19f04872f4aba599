Imports i68Ars11
Imports ralsaRio.i68Logic

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

#Region " Controls "
#End Region

End Class
