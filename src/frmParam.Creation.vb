' Windows form that builds its controls through InitializeComponent, keeps public file-name,
' save-path, saved-flag and last-PDF state plus a FrmDefaut and a TabControl created with it, and
' frees its components container on Dispose, with the Finally ensuring base disposal still runs.
Partial Public Class frmParam
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public FileName As String = ""
    Public SavePath As String = ""
    Public Saved As Boolean = False
    Public LastPDF As String = ""
    Public myDefault As FrmDefaut = New FrmDefaut()
    Dim HiddenTabControl As System.Windows.Forms.TabControl = New System.Windows.Forms.TabControl

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
