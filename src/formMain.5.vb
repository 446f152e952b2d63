Partial Public Class formMain
    Inherits Form

#Region "Control declarations"
#End Region

End Class
