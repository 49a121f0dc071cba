' Runs this form as the application's main window, builds and disposes its designer components,
' and holds shared text encoders, a search collection, preset Short size and version values, an
' ini file name and an export field array.
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New form_progedit)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases managed components only on an explicit Dispose, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    Public UnicodeLib As New System.Text.UnicodeEncoding
    Public UTF8Lib As New System.Text.UTF8Encoding
    Private search As New Collection
    Public empty_m_Version As Short = 114
    Public empty_HeaderSize As Short = 20
    Public empty_m_StructSize As Short = 886
    Public empty_m_Version_Tree As Short = 107
    Public empty_HeaderSize_Tree As Short = 2222
    Public empty_m_StructSize_TreePerFolder As Short = 136
    Public empty_m_StructSize_TreePerChannel As Short = 33
    Private DefaultValueFileName As String = "ProgEdit.ini"
    ''' <summary>
    ''' A bound of 100 gives 101 slots, indexed 0 to 100.
    ''' </summary>
    Private Start_ExportField(100) As String

End Class
