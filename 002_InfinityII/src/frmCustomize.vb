Partial Public Class frmCustomize
    Dim GainIn As Double
    Dim HysteresisIn As Double

    Public Sub New()
        InitializeComponent()
        AddHandler Load, AddressOf frmCustomize_Load
        AddHandler FormClosing, AddressOf frmCustomize_FormClosing
    End Sub

    ''' <summary>
    ''' Fills the controls kept elsewhere: gain and hysteresis from the pressure controller (kept in
    ''' GainIn and HysteresisIn), the GMP mode from the board, set-ATM-to-zero from the
    ''' configuration and the default path from the main window. The file-name choice is listened
    ''' to only after that.
    ''' </summary>
    Private Sub frmCustomize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GainIn = frmMain.Infinity.DVR.GetGain()
        HysteresisIn = frmMain.Infinity.DVR.GetHysteresis()
        txbGain.Text = GainIn.ToString
        txbHysteresis.Text = HysteresisIn.ToString
        rdoEnableGMP.Checked = frmMain.Infinity.GetGMPMode()
        ckbSetAtm.Checked = frmMain.Infinity.Configuration.DVRData.SetATMtoZero
        txbDefaultPath.Text = frmMain.DefaultPath
        AddHandler rdoAutoName.CheckedChanged, AddressOf rdoAutoName_CheckedChanged
    End Sub

    ''' <summary>
    ''' Writes back what changed: gain and hysteresis only when they differ from what Load read,
    ''' set-ATM-to-zero into the configuration (saved to the board with it) and the default path.
    ''' </summary>
    Private Sub frmCustomize_FormClosing(ByVal sender As System.Object, ByVal e As FormClosingEventArgs)
        If IsDouble(txbGain.Text) AndAlso CDbl(txbGain.Text) <> GainIn Then frmMain.Infinity.DVR.SetGain(CDbl(txbGain.Text))
        If IsDouble(txbHysteresis.Text) AndAlso CDbl(txbHysteresis.Text) <> HysteresisIn Then frmMain.Infinity.DVR.SetHysteresis(CDbl(txbHysteresis.Text))
        frmMain.Infinity.DVR.SetATMtoZero = ckbSetAtm.Checked
        If frmMain.Infinity.Configuration.DVRData.SetATMtoZero <> ckbSetAtm.Checked Then
            frmMain.Infinity.Configuration.DVRData.SetATMtoZero = ckbSetAtm.Checked
            frmMain.Infinity.WriteInfinityConfiguration()
        End If
        frmMain.DefaultPath = txbDefaultPath.Text
    End Sub

    ''' <summary>
    ''' pnlLog starts disabled in the designer, so the folder and file-name options stay locked
    ''' until auto-logging is checked; unchecking locks them again but keeps what was entered.
    ''' </summary>
    Private Sub ckbAutoLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbAutoLog.CheckedChanged

        If ckbAutoLog.Checked = True Then
            pnlLog.Enabled = True
        Else
            pnlLog.Enabled = False
        End If

    End Sub

    Private Sub rdoAutoName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If rdoAutoName.Checked = True Then
            GetDefaultPath()
        End If

    End Sub

    Private Sub btnBrowsePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsePath.Click

        GetDefaultPath()

    End Sub

    ''' <summary>
    ''' Only an OK result writes the chosen folder to txbDefaultPath, so cancelling keeps the
    ''' previous path.
    ''' </summary>
    Public Sub GetDefaultPath()
        Dim ChosenFolder As New FolderBrowserDialog
        ChosenFolder.ShowNewFolderButton = True
        ChosenFolder.Description = "Default Log File Folder"
        If ChosenFolder.ShowDialog() = DialogResult.OK Then
            txbDefaultPath.Text = ChosenFolder.SelectedPath
        End If
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The GMP, smart and standard buttons share GroupBox1, so picking either other mode unchecks
    ''' this one and also fires here; setting Checked from code writes to the instrument too.
    ''' </summary>
    Private Sub rdoEnableGMP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoEnableGMP.CheckedChanged

        If rdoEnableGMP.Checked = True Then
            frmMain.Infinity.WriteGMPMode(True)
        Else
            frmMain.Infinity.WriteGMPMode(False)
        End If

    End Sub

End Class
