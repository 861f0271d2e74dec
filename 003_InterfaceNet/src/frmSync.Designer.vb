Partial Class frmSync
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdExecuteFullSync As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents chkSync5 As System.Windows.Forms.CheckBox
    Public WithEvents chkSync0 As System.Windows.Forms.CheckBox
    Public WithEvents chkSync4 As System.Windows.Forms.CheckBox
    Public WithEvents chkSync3 As System.Windows.Forms.CheckBox
    Public WithEvents chkSync2 As System.Windows.Forms.CheckBox
    Public WithEvents chkSync1 As System.Windows.Forms.CheckBox
    Public WithEvents lblSync4 As System.Windows.Forms.Label
    Public WithEvents lblSync3 As System.Windows.Forms.Label
    Public WithEvents lblSync2 As System.Windows.Forms.Label
    Public WithEvents lblSync1 As System.Windows.Forms.Label
    Public WithEvents lblSync0 As System.Windows.Forms.Label
    Public WithEvents cmdClose0 As System.Windows.Forms.Button
    Public WithEvents chkSync6 As System.Windows.Forms.CheckBox
    Public WithEvents lblSync6 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSync))
        Me.chkSync5 = New System.Windows.Forms.CheckBox
        Me.chkSync0 = New System.Windows.Forms.CheckBox
        Me.chkSync4 = New System.Windows.Forms.CheckBox
        Me.chkSync3 = New System.Windows.Forms.CheckBox
        Me.cmdClose0 = New System.Windows.Forms.Button
        Me.chkSync2 = New System.Windows.Forms.CheckBox
        Me.chkSync1 = New System.Windows.Forms.CheckBox
        Me.cmdExecuteFullSync = New System.Windows.Forms.Button
        Me.lblSync4 = New System.Windows.Forms.Label
        Me.lblSync3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSync2 = New System.Windows.Forms.Label
        Me.lblSync1 = New System.Windows.Forms.Label
        Me.lblSync0 = New System.Windows.Forms.Label
        Me.chkSync6 = New System.Windows.Forms.CheckBox
        Me.lblSync6 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'chkSync5
        '
        Me.chkSync5.BackColor = System.Drawing.SystemColors.Control
        Me.chkSync5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSync5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSync5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSync5.Location = New System.Drawing.Point(32, 312)
        Me.chkSync5.Name = "chkSync5"
        Me.chkSync5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSync5.Size = New System.Drawing.Size(318, 29)
        Me.chkSync5.TabIndex = 27
        Me.chkSync5.Text = "Sync Dispatch With ZensaLio"
        '
        'chkSync0
        '
        Me.chkSync0.BackColor = System.Drawing.SystemColors.Control
        Me.chkSync0.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSync0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSync0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSync0.Location = New System.Drawing.Point(20, 81)
        Me.chkSync0.Name = "chkSync0"
        Me.chkSync0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSync0.Size = New System.Drawing.Size(134, 16)
        Me.chkSync0.TabIndex = 26
        Me.chkSync0.Text = "Sync Pilots"
        '
        'chkSync4
        '
        Me.chkSync4.BackColor = System.Drawing.SystemColors.Control
        Me.chkSync4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSync4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSync4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSync4.Location = New System.Drawing.Point(20, 184)
        Me.chkSync4.Name = "chkSync4"
        Me.chkSync4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSync4.Size = New System.Drawing.Size(151, 26)
        Me.chkSync4.TabIndex = 24
        Me.chkSync4.Text = "Pilot Aircraft Check Outs"
        '
        'chkSync3
        '
        Me.chkSync3.BackColor = System.Drawing.SystemColors.Control
        Me.chkSync3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSync3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSync3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSync3.Location = New System.Drawing.Point(20, 272)
        Me.chkSync3.Name = "chkSync3"
        Me.chkSync3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSync3.Size = New System.Drawing.Size(151, 16)
        Me.chkSync3.TabIndex = 22
        Me.chkSync3.Text = "Sync Dispatch"
        '
        'cmdClose0
        '
        Me.cmdClose0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose0.Location = New System.Drawing.Point(353, 81)
        Me.cmdClose0.Name = "cmdClose0"
        Me.cmdClose0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose0.Size = New System.Drawing.Size(94, 28)
        Me.cmdClose0.TabIndex = 21
        Me.cmdClose0.Text = "Close"
        '
        'chkSync2
        '
        Me.chkSync2.BackColor = System.Drawing.SystemColors.Control
        Me.chkSync2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSync2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSync2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSync2.Location = New System.Drawing.Point(20, 232)
        Me.chkSync2.Name = "chkSync2"
        Me.chkSync2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSync2.Size = New System.Drawing.Size(151, 21)
        Me.chkSync2.TabIndex = 16
        Me.chkSync2.Text = "Sync Schedule"
        '
        'chkSync1
        '
        Me.chkSync1.BackColor = System.Drawing.SystemColors.Control
        Me.chkSync1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSync1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSync1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSync1.Location = New System.Drawing.Point(20, 118)
        Me.chkSync1.Name = "chkSync1"
        Me.chkSync1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSync1.Size = New System.Drawing.Size(134, 14)
        Me.chkSync1.TabIndex = 15
        Me.chkSync1.Text = "Sync Aircraft"
        '
        'cmdExecuteFullSync
        '
        Me.cmdExecuteFullSync.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExecuteFullSync.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExecuteFullSync.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExecuteFullSync.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExecuteFullSync.Location = New System.Drawing.Point(353, 35)
        Me.cmdExecuteFullSync.Name = "cmdExecuteFullSync"
        Me.cmdExecuteFullSync.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExecuteFullSync.Size = New System.Drawing.Size(93, 28)
        Me.cmdExecuteFullSync.TabIndex = 14
        Me.cmdExecuteFullSync.Text = "Execute"
        '
        'lblSync4
        '
        Me.lblSync4.BackColor = System.Drawing.SystemColors.Control
        Me.lblSync4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSync4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSync4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSync4.Location = New System.Drawing.Point(176, 184)
        Me.lblSync4.Name = "lblSync4"
        Me.lblSync4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSync4.Size = New System.Drawing.Size(163, 19)
        Me.lblSync4.TabIndex = 25
        '
        'lblSync3
        '
        Me.lblSync3.BackColor = System.Drawing.SystemColors.Control
        Me.lblSync3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSync3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSync3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSync3.Location = New System.Drawing.Point(176, 264)
        Me.lblSync3.Name = "lblSync3"
        Me.lblSync3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSync3.Size = New System.Drawing.Size(162, 21)
        Me.lblSync3.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(170, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(109, 28)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Last Sync Date"
        '
        'lblSync2
        '
        Me.lblSync2.BackColor = System.Drawing.SystemColors.Control
        Me.lblSync2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSync2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSync2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSync2.Location = New System.Drawing.Point(176, 224)
        Me.lblSync2.Name = "lblSync2"
        Me.lblSync2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSync2.Size = New System.Drawing.Size(162, 20)
        Me.lblSync2.TabIndex = 19
        '
        'lblSync1
        '
        Me.lblSync1.BackColor = System.Drawing.SystemColors.Control
        Me.lblSync1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSync1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSync1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSync1.Location = New System.Drawing.Point(178, 116)
        Me.lblSync1.Name = "lblSync1"
        Me.lblSync1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSync1.Size = New System.Drawing.Size(171, 16)
        Me.lblSync1.TabIndex = 18
        '
        'lblSync0
        '
        Me.lblSync0.BackColor = System.Drawing.SystemColors.Control
        Me.lblSync0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSync0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSync0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSync0.Location = New System.Drawing.Point(180, 80)
        Me.lblSync0.Name = "lblSync0"
        Me.lblSync0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSync0.Size = New System.Drawing.Size(162, 19)
        Me.lblSync0.TabIndex = 17
        '
        'chkSync6
        '
        Me.chkSync6.BackColor = System.Drawing.SystemColors.Control
        Me.chkSync6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSync6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSync6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSync6.Location = New System.Drawing.Point(20, 152)
        Me.chkSync6.Name = "chkSync6"
        Me.chkSync6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSync6.Size = New System.Drawing.Size(148, 14)
        Me.chkSync6.TabIndex = 28
        Me.chkSync6.Text = "Sync Aircraft Maint Times"
        '
        'lblSync6
        '
        Me.lblSync6.BackColor = System.Drawing.SystemColors.Control
        Me.lblSync6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSync6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSync6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSync6.Location = New System.Drawing.Point(176, 152)
        Me.lblSync6.Name = "lblSync6"
        Me.lblSync6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSync6.Size = New System.Drawing.Size(171, 16)
        Me.lblSync6.TabIndex = 29
        '
        'frmSync
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(466, 374)
        Me.Controls.Add(Me.lblSync6)
        Me.Controls.Add(Me.chkSync6)
        Me.Controls.Add(Me.chkSync5)
        Me.Controls.Add(Me.chkSync0)
        Me.Controls.Add(Me.chkSync4)
        Me.Controls.Add(Me.chkSync3)
        Me.Controls.Add(Me.cmdClose0)
        Me.Controls.Add(Me.chkSync2)
        Me.Controls.Add(Me.chkSync1)
        Me.Controls.Add(Me.cmdExecuteFullSync)
        Me.Controls.Add(Me.lblSync4)
        Me.Controls.Add(Me.lblSync3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSync2)
        Me.Controls.Add(Me.lblSync1)
        Me.Controls.Add(Me.lblSync0)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSync"
        Me.Text = "Sync"
        Me.ResumeLayout(False)

    End Sub
End Class
