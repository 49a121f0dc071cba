Imports System
Imports System.IO.File
Imports System.ComponentModel
Imports System.Windows.Forms

Imports system.diagnostics

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "


#End Region
End Class
