Imports System
Imports System.Drawing
Imports System.IO.Ports
Imports System.Threading
Imports BeltaNix

Partial Public Class frmInfinityBoard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Protected rather than Friend, so derived forms can reach this panel but other types in the
    ''' assembly cannot.
    ''' </summary>
    Protected WithEvents pnlCalibration As System.Windows.Forms.Panel

#Region "General Variable and Dimension"

    ''' <summary>
    ''' Dim at class level declares a Private field; it starts False and nothing shown changes it.
    ''' </summary>
    Dim FormInitialized As Boolean = False
    ''' <summary>
    ''' As New creates the timer with the form; a Windows Forms Timer stays disabled until Enabled
    ''' or Start is set, and raises Tick on the UI thread, so Tick handlers may update controls
    ''' directly.
    ''' </summary>
    Private WithEvents MyTimer As New System.Windows.Forms.Timer
#End Region
#Region "Form Methods"

    ''' <summary>
    ''' InitializeComponent runs first so every control field exists before the form is used; inf is
    ''' only read here, so ByRef never alters the caller's variable.
    ''' </summary>
    Public Sub New(ByRef inf As InfinityDef)
        InitializeComponent()
        MyInf = inf
        PasswordEntered = False
    End Sub

#End Region


End Class
