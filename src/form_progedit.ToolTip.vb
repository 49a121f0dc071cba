' Declares a tooltip component field on form_progedit, shared across its partial-class files.
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' WithEvents lets this class handle its events through Handles clauses.
    ''' </summary>
    Public WithEvents ToolTip_Long As System.Windows.Forms.ToolTip


#End Region

End Class
