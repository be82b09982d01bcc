' Declares the main form's designer-generated controls and the private state its other members
' share: an SQLite connection, command and reader, sequence and packet counters, hourly data,
' per-channel control lists and a colour palette. The constructor builds the controls, and Dispose
' releases the designer's component container before the base form cleans up. The fields are only
' declared and initialised here; other members fill and use them.
Imports System.Data.SQLite

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods with Handles clauses bind to these controls' events.
    ''' </summary>
    Friend WithEvents btnSaveInterfaces As System.Windows.Forms.Button
    Friend WithEvents btnSaveReceiveTimeout As System.Windows.Forms.Button
    Friend WithEvents txtReceiveTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblNoData As System.Windows.Forms.Label
    Friend WithEvents radBoth As System.Windows.Forms.RadioButton
    Friend WithEvents pnlDates As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents datTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents datFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkDates As System.Windows.Forms.CheckBox
    Friend WithEvents btnDatesUpdate As System.Windows.Forms.Button
    Friend WithEvents chkToday As System.Windows.Forms.CheckBox
    Friend WithEvents btnClearChannels As System.Windows.Forms.Button
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents cboChartType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chklstChannels As System.Windows.Forms.CheckedListBox
    Friend WithEvents Year As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Month As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Hour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalPower As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ch1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ch1Polar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ch2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ch2Polar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Aux1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Aux2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Aux3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Aux4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Aux5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnColor0 As System.Windows.Forms.Button
    Friend WithEvents btnSelectChannels As System.Windows.Forms.Button

    Private DbPath As String
    ''' <summary>
    ''' The connection object is created with the form but not opened here, while Cmd and DataRdr
    ''' stay Nothing until assigned.
    ''' </summary>
    Private Conn As New SQLiteConnection
    Private Cmd As SQLiteCommand
    Private DataRdr As SQLiteDataReader
    Private SequenceNumber As Long = 0
    Private LastSequenceNumber As Long
    Private SequenceErrors As Long = 0
    ''' <summary>
    ''' SortedList keeps entries ordered by their DateTime key, and Add throws ArgumentException on
    ''' a duplicate key, so each key holds one array of doubles.
    ''' </summary>
    Public HourlyData As New SortedList(Of DateTime, Double())
    Private LastP As String = ""
    Friend ChartFile As String
    ''' <summary>
    ''' There are four tab captions, indexed 0 to 3.
    ''' </summary>
    Private TabNames() As String = {"Chart Options", "Data", "Chart", "Log"}
    Private PacketsReceived As Long = 0
    Private UpAndRunning As Boolean = False
    ''' <summary>
    ''' These three control lists start empty and are not filled here.
    ''' </summary>
    Private ChannelCbos As New List(Of ComboBox)
    Private ChannelNamesTxts As New List(Of TextBox)
    Private ChannelColorsBtns As New List(Of Button)
    ''' <summary>
    ''' The palette has nine colours, indexed 0 to 8.
    ''' </summary>
    Private theColors() As Color = {Color.Blue, Color.Violet, Color.Red, Color.Black, Color.Salmon, Color.Green, Color.Orange, Color.Coral, Color.Yellow}
    Private FoundDB As Boolean = False
    ''' <summary>
    ''' The value is captured once, when the form instance is created, and nothing here refreshes
    ''' it.
    ''' </summary>
    Private CurrentDateTime As DateTime = Now
    ''' <summary>
    ''' Both index arrays are Nothing until assigned, so reading them first needs a null check.
    ''' </summary>
    Private SelectedChannelsIndex() As Integer
    Private SelectedColorsIndex() As Integer

    ''' <summary>
    ''' Field initializers have already run at this point, and InitializeComponent must run before
    ''' any designer control is touched.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' When disposing is False, the managed container is left alone, and it may be Nothing
            ' if no component was added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
