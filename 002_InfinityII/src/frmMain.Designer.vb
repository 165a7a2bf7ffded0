<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBoard = New System.Windows.Forms.Label()
        Me.btnBoard = New System.Windows.Forms.Button()
        Me.btnCustomize = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblBoard
        '
        Me.lblBoard.Location = New System.Drawing.Point(12, 40)
        Me.lblBoard.Name = "lblBoard"
        Me.lblBoard.Size = New System.Drawing.Size(460, 23)
        '
        'btnBoard
        '
        Me.btnBoard.Enabled = False
        Me.btnBoard.Location = New System.Drawing.Point(12, 80)
        Me.btnBoard.Name = "btnBoard"
        Me.btnBoard.Size = New System.Drawing.Size(160, 32)
        Me.btnBoard.Text = "Board Configuration"
        '
        'btnCustomize
        '
        Me.btnCustomize.Enabled = False
        Me.btnCustomize.Location = New System.Drawing.Point(184, 80)
        Me.btnCustomize.Name = "btnCustomize"
        Me.btnCustomize.Size = New System.Drawing.Size(160, 32)
        Me.btnCustomize.Text = "Customize"
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(484, 161)
        Me.Controls.Add(Me.lblBoard)
        Me.Controls.Add(Me.btnBoard)
        Me.Controls.Add(Me.btnCustomize)
        Me.Name = "frmMain"
        Me.Text = "Infinity II"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblBoard As System.Windows.Forms.Label
    Friend WithEvents btnBoard As System.Windows.Forms.Button
    Friend WithEvents btnCustomize As System.Windows.Forms.Button
End Class
