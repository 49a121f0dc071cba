Option Strict Off
Option Explicit On
Partial Public Class form_progedit
	Inherits System.Windows.Forms.Form
	
End Class
