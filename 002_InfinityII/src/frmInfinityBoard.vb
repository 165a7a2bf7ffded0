Imports System.Threading
Imports BeltaNix

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmInfinityBoard
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbxRTD As ComboBox
    Friend WithEvents btnCloseSensors As Button
    Friend WithEvents gbxTestPressure As GroupBox
    Friend WithEvents txbReadPressure As TextBox
    Friend WithEvents btnReadPressure As Button
    Friend WithEvents gbxTestCJC As GroupBox
    Friend WithEvents Label55 As Label
    Friend WithEvents txbReadCJC As TextBox
    Friend WithEvents btnReadCJC As Button
    Friend WithEvents gbxTestpH As GroupBox
    Friend WithEvents txbReadpH As TextBox
    Friend WithEvents btnReadpH As Button
    Friend WithEvents Label56 As Label
    Friend WithEvents cbxpHRead As ComboBox
    Friend WithEvents gbxTestTC As GroupBox
    Friend WithEvents Label57 As Label
    Friend WithEvents txbReadTC As TextBox
    Friend WithEvents btnReadTC As Button
    Friend WithEvents Label58 As Label
    Friend WithEvents cbxTCRead As ComboBox
    Friend WithEvents Label44 As Label
    Friend WithEvents Label45 As Label
    ''' <summary>
    ''' In a combo box column, a cell value must match one of the column's Items or data source
    ''' entries. Otherwise the grid raises DataError when the cell is drawn or edited. Any value
    ''' written into such a cell in code has to be one of those entries.
    ''' </summary>
    Friend WithEvents Column10 As DataGridViewComboBoxColumn
    Friend WithEvents Column7 As DataGridViewCheckBoxColumn
    Friend WithEvents InfChannel As DataGridViewCheckBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewCheckBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents colVoltage As DataGridViewTextBoxColumn
    Friend WithEvents colCounts As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Clicking a cell in a button column does not raise a Click event on a control. The grid
    ''' raises CellContentClick instead, and the handler must test the column index to know the
    ''' button column was hit.
    ''' </summary>
    Friend WithEvents Column13 As DataGridViewButtonColumn
    Friend WithEvents gbxCalibrateRTD As GroupBox
    Friend WithEvents lblInstructionRTD As Label
    Friend WithEvents btnCalibrateRTD As Button
    Friend WithEvents txbCalibrateRTD As TextBox
    Friend WithEvents Label46 As Label
    Friend WithEvents txbCalibrateRTDTemp As TextBox
    Friend WithEvents Label47 As Label
    ''' <summary>
    ''' These combo box columns follow the same rule as the others: a cell value outside the
    ''' column's Items triggers DataError. Filling Items must happen before any cell value is set.
    ''' </summary>
    Friend WithEvents Column8 As DataGridViewComboBoxColumn
    Friend WithEvents Column9 As DataGridViewComboBoxColumn
    Friend WithEvents Column14 As DataGridViewComboBoxColumn
    Friend WithEvents mnuInfinityDebug As ToolStripMenuItem
    Friend WithEvents Label48 As Label
    Friend WithEvents txbCalibrateXducerVoltage As TextBox

    ''' <summary>
    ''' Dim at class level makes the field Private. It holds Nothing until code assigns an instance,
    ''' so any use before that assignment raises a NullReferenceException.
    ''' </summary>
    Dim SerialRequests As SerialTracker

    ''' <summary>
    ''' MyInf has no initializer, so it stays Nothing until code assigns it. Members reached through
    ''' it fail until then.
    ''' </summary>
    Dim MyInf As InfinityDef
    Dim ConfigurationNeedsToBeSaved As Boolean
    Dim ContinueStep As Boolean
    Dim ButtonSelection As Integer
    Dim PasswordEntered As Boolean

End Class
