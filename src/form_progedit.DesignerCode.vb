Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region "Vom Designer generierter Code"

#End Region

End Class
