''' <summary>
''' Shows which step is running. cmdOk stays hidden until the caller shows it once the job is done,
''' and closes the window.
''' </summary>
Public Class frmStatus
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Friend WithEvents lblFunction As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.lblFunction = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        '
        'lblFunction
        '
        Me.lblFunction.Location = New System.Drawing.Point(12, 16)
        Me.lblFunction.Name = "lblFunction"
        Me.lblFunction.Size = New System.Drawing.Size(376, 40)
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(160, 64)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 24)
        Me.cmdOk.Text = "OK"
        Me.cmdOk.Visible = False
        '
        'frmStatus
        '
        Me.ClientSize = New System.Drawing.Size(400, 100)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblFunction, Me.cmdOk})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmStatus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Status"
    End Sub

    ''' <summary>
    ''' Close raises the usual FormClosing and FormClosed events, so a caller waiting on ShowDialog
    ''' gets control back here.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub
End Class
