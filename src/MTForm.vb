' Declares the controls and shared state of a Windows Forms window. The constructor builds the
' controls, and Dispose releases them. Nothing in this part of the class reads or writes the
' fields. The state block holds a ModBusClass instance declared WithEvents, counters, result
' lists, a thread reference, a stopwatch and two string slots for other members of the class to
' share.
Imports System
Imports System.Net.Sockets
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows
Imports System.Collections
Imports System.Windows.Forms
Imports System.Threading
Imports System.Threading.Thread

Imports ModbusKom.MTForm
Imports ModbusKom.ModBusClass
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MTForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent creates and lays out the controls. Until it returns, every WithEvents
    ''' control field below is Nothing, so no code may touch them earlier.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's disposal run even if disposing the component container
        ' throws.
        Try
            ' When disposing is False (the finalizer path), the managed container is left alone.
            ' The container can also be Nothing when the form holds no components that need it.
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
    ''' WithEvents lets Handles clauses elsewhere in the partial class bind to this control.
    ''' Assigning a new control to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents IP1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents A1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents T1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents S1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents SR1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SR2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SR3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents N1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents N2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents N3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TP1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TP2 As System.Windows.Forms.ComboBox
    Friend WithEvents TP3 As System.Windows.Forms.ComboBox
    Friend WithEvents AutoRead As System.Windows.Forms.CheckBox
    Friend WithEvents RefTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers may touch controls
    ''' directly but block the form while they run.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents WE1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents WR1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents V1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents WT1 As System.Windows.Forms.ComboBox
    Friend WithEvents WT2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents V2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents WR2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents WE2 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Bit2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ResultConv As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ModbusDataType As System.Windows.Forms.ComboBox
    Friend WithEvents ScaleDataType As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Multiplier As System.Windows.Forms.NumericUpDown
    Friend WithEvents Offset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents SelectMask As System.Windows.Forms.ComboBox
    Friend WithEvents CustomMask As System.Windows.Forms.NumericUpDown
    Friend WithEvents MeasureErrorEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents MeasureErrorValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LastExeNow As System.Windows.Forms.ToolStripStatusLabel

#End Region

#Region "Thread"

    ''' <summary>
    ''' The instance is created when the form is constructed and kept for its whole lifetime.
    ''' WithEvents lets its events be handled through Handles clauses. Replacing the field detaches
    ''' those handlers from the old instance.
    ''' </summary>
    Private WithEvents _thread As New ModBusClass()
    ''' <summary>
    ''' Starts at 1 rather than the default 0.
    ''' </summary>
    Dim DeviceID As Long = 1
    ''' <summary>
    ''' These Long counters all start at 0 and are only given values by code outside this part of
    ''' the class.
    ''' </summary>
    Dim ThreadStart As Long = 0
    Dim ThreadStop As Long = 0
    Dim SentMes As Long = 0
    Dim ErrorNum As Long = 0

    ''' <summary>
    ''' The three result lists are declared but not created here. Each stays Nothing until assigned,
    ''' so calling Add or Count before that throws NullReferenceException.
    ''' </summary>
    Dim Res As System.Collections.Generic.List(Of ReadDeviceResult)
    Dim SetRes As System.Collections.Generic.List(Of SetDeviceResult)
    Dim SetBitRes As System.Collections.Generic.List(Of SetDeviceBitResult)
    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Dim Uj As Boolean = False
    Dim SetUj As Boolean = False
    ''' <summary>
    ''' Holds no thread until one is assigned. Checking it against Nothing tells whether a thread
    ''' was ever created.
    ''' </summary>
    Dim ModbusThread As System.Threading.Thread
    ''' <summary>
    ''' A new Stopwatch is stopped, and its Elapsed stays zero until Start is called.
    ''' </summary>
    Dim swatch As New System.Diagnostics.Stopwatch()
    ''' <summary>
    ''' Starts at 0, so the first positive value compared against it becomes the maximum.
    ''' </summary>
    Dim MaxTime As Integer = 0
    ''' <summary>
    ''' Zero until another member stores a code here.
    ''' </summary>
    Dim LastErrorCode As Integer = 0
    ''' <summary>
    ''' String fields default to Nothing, not an empty string, so callers must handle Nothing.
    ''' </summary>
    Dim LoadFileName As String
    Dim RegistersValueClipboard As String
#End Region
End Class
