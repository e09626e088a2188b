' Declares the designer-generated half of a Windows Forms window: its control fields, its disposal
' logic and a constructor that builds the controls. It also holds the form's shared state: point
' arrays for plotting, reading and timing fields, several in-memory DataTables and integer mode
' constants. That state is meant to be read and changed by the form's other methods.
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.IO
Imports System.IO.File

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose even if disposing the component container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True) and only if the
            ' container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls with Handles clauses.
    ''' </summary>
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnEnter As System.Windows.Forms.Button
    Friend WithEvents OpenFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Cob1 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Logger As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Version As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Exitb As System.Windows.Forms.ToolStripDropDownButton

    Dim bFirst As Boolean
    Dim MarkerX, MarkerY As Integer
    Dim x As Single

    Public tUpdate As Boolean = False
    Private DemoFunction As Boolean
    Dim IntervalTimer As Integer
    Private NextTime As Date          'Next testing time
    Private LastHumi As Single          'Last interval reading
    Private LastTemp As Single          'Last interval reading
    Public rsSetupA As OleDb.OleDbDataReader
    Public drData As System.Data.OleDb.OleDbDataReader
    Private bm As BindingManagerBase
    ''' <summary>
    ''' In VB the array bound is the upper index, so this array holds XPlot + 1 points, indexed 0 to
    ''' XPlot.
    ''' </summary>
    Private PointArray(XPlot) As PointF
    ''' <summary>
    ''' These two arrays start as Nothing and need ReDim before any element is used.
    ''' </summary>
    Private TPointArray() As PointF ' temp
    Private HPointArray() As PointF 'humi
    Private ManualStart As Integer = 1
    Private eManual As Boolean = False
    Private FileLoading As Boolean    'To avoid triggle a new file when loading
    Private eManualCounter As Integer      'avoid screen refresh at very beginning
    Private FirstTime As Boolean = True          'First time starting plot
    Private HM3mode As Boolean
    Dim TraceOn As Boolean = False
    Dim TraceX As Integer
    Dim OldDate As String
    Public PlotMode As Integer
    ''' <summary>
    ''' The four plot-mode constants are 1 to 4, so PlotMode's default of 0 matches none of them
    ''' until it is assigned.
    ''' </summary>
    Public Const FullPlot As Integer = 1
    Public Const LinkPlot As Integer = 2
    Public Const LinkPlot24hr As Integer = 3
    Public Const NoDataPlot As Integer = 4
    Public Xlength As Integer
    Public lblDateTimeMode As Integer
    Public dt0 As New DataTable("DataRAM")
    Public dtData2E As New DataTable("DataRAM")
    Private dt1 As New DataTable("DataRAM1")
    Public dtDispBuf As New DataTable("DataRAM2")
    Public dtLogger As New DataTable("DataRAM4")
    Public dc As DataColumn
    Public dc1 As DataColumn
    Public dc2 As DataColumn
    Private eStart As Integer = 0
    ''' <summary>
    ''' Defaults to 0, which equals Normal.
    ''' </summary>
    Private DisplayMode As Integer
    Private Const Normal As Integer = 0
    Private Const FileLoaded As Integer = 1
    Private Const Loggered As Integer = 2

    ''' <summary>
    ''' Field initializers run before this body, and InitializeComponent must run before any control
    ''' field is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
