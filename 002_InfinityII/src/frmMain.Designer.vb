<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBoard = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblBoard
        '
        Me.lblBoard.Location = New System.Drawing.Point(12, 40)
        Me.lblBoard.Name = "lblBoard"
        Me.lblBoard.Size = New System.Drawing.Size(460, 23)
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(484, 161)
        Me.Controls.Add(Me.lblBoard)
        Me.Name = "frmMain"
        Me.Text = "Infinity II"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblBoard As System.Windows.Forms.Label
End Class
