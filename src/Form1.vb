' Holds the window's controls, its constructor and its cleanup, together with the state the rest
' of the form's code works on. The constructor builds every control before anything else can touch
' them, and Dispose releases the component container before handing off to the base form. The
' remaining fields hold the loaded archive's bytes and table of contents, three parallel lists
' describing each maze file, parsed map and monster data, the grid and palette controls, the
' current palette selection, bitmaps and name tables. The Option lines force declared variables
' and explicit narrowing conversions throughout the class.
Option Explicit On
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every WithEvents control field stays Nothing until InitializeComponent returns, so any code
    ''' that reads a control must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' are left alone; components can also be Nothing when no component was registered with
            ' it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call must come last so the form's own resources are freed after its
            ' components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, and assigning a new control to one of
    ''' them moves its event handlers to the new control.
    ''' </summary>
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpLL As System.Windows.Forms.TabPage
    Friend WithEvents tpLH As System.Windows.Forms.TabPage
    Friend WithEvents tpHL As System.Windows.Forms.TabPage
    Friend WithEvents tpHH As System.Windows.Forms.TabPage
    Friend WithEvents tpExt As System.Windows.Forms.TabPage
    Friend WithEvents tpFull As System.Windows.Forms.TabPage
    Friend WithEvents btnInspector As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbCategory As System.Windows.Forms.TextBox
    Friend WithEvents tbItem As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbMapNum As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnFixLLLookup As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    ''' <summary>
    ''' Sixteen numbered ToolStripMenuItem fields follow this menu, matching the sixteen tsmiT0 to
    ''' tsmiT15 items declared after contextTerrain.
    ''' </summary>
    Friend WithEvents contextGround As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents contextTerrain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiT0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiT15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbShowRes As System.Windows.Forms.CheckBox
    Friend WithEvents gbResting As System.Windows.Forms.GroupBox
    Friend WithEvents btnAutoRest As System.Windows.Forms.Button
    Friend WithEvents tpObjects As System.Windows.Forms.TabPage
    Friend WithEvents tpMonster As System.Windows.Forms.TabPage
    Friend WithEvents cbDarkSide As System.Windows.Forms.CheckBox
    Friend WithEvents lblGround As System.Windows.Forms.Label
    Friend WithEvents lblTerrain As System.Windows.Forms.Label
    Friend WithEvents dgObjects As System.Windows.Forms.DataGridView
    Friend WithEvents dgMonsters As System.Windows.Forms.DataGridView
    Friend WithEvents btnTemplate2 As System.Windows.Forms.Button
    Friend WithEvents cbShowMonsters As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These four numbered grid columns sit beside the four named dgObj columns below.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents contextMonsters As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cbShowObjects As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The four columns give X, Y, ID and Front cells to the grid that holds them.
    ''' </summary>
    Friend WithEvents dgObjX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgObjY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgObjID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgObjFront As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cbDirection As System.Windows.Forms.ComboBox
    Friend WithEvents contextObjects As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label5 As System.Windows.Forms.Label

    ' The contents of the open archive
    Private dataArray() As Byte

    ''' <summary>
    ''' Declared without a size, so it is Nothing until assigned and must be checked before
    ''' indexing.
    ''' </summary>
    Private tocArray() As TocEntry

    ' Hold the file ID, Offset in the file, and Length of
    ' every file in the toc array
    Private mazeFileID As ArrayList
    ''' <summary>
    ''' ArrayList stores Object, so under Option Strict On each value read from these lists needs an
    ''' explicit conversion such as CInt or DirectCast.
    ''' </summary>
    Private mazeOffset As ArrayList
    Private mazeLength As ArrayList

    ''' <summary>
    ''' Like mobData below, this has no size until assigned.
    ''' </summary>
    Private mapData() As MapFile

    Private mobData() As MOBFile

    ' One for each cell of the 16x16 grid
    Private mapLabel(255) As Label
    ''' <summary>
    ''' An upper bound of 85 gives 86 buttons, indices 0 to 85; the upper bound of 255 above gives
    ''' 256 labels, one per cell of the 16 by 16 grid.
    ''' </summary>
    Private mapBox(85) As Button
    ''' <summary>
    ''' An upper bound of 10 gives 11 checkboxes, indices 0 to 10.
    ''' </summary>
    Private FullMapFlags(10) As CheckBox

    ' The value of the selected palette button: a ground or terrain slot,
    ' a minimap image, Yes/No for resting, or an object or monster header.
    Private selectedValue As Integer = -1
    ''' <summary>
    ''' Both this field and selectedValue start at -1, which matches no array index.
    ''' </summary>
    Private selectedCategory As Integer = -1
    ''' <summary>
    ''' Unlike the two fields above, this starts at 0. Map numbers start at 1, so 0 means that no
    ''' map has been drawn yet.
    ''' </summary>
    Private selectedMap As Integer

    ' Graphics data
    Private pics(49) As Bitmap

    ''' <summary>
    ''' These four constants are UInteger, so an expression that mixes them with Integer values
    ''' widens to Long and must be converted back explicitly before being stored in an Integer under
    ''' Option Strict On.
    ''' </summary>
    Private Const IMG_LOOKUP_LL As UInteger = 798
    Private Const IMG_LOOKUP_LH As UInteger = 782

    Private Const MAP_OUTDOOR As UInteger = 781
    Private Const MAZE_FLAGS As UInteger = 778

    ' used to prevent flags from being written while DrawMap sets the
    ' Full Map Flags checkboxes.
    Dim settingFlags As Boolean = False

    ' Flag controls monster selection data array
    Private IsDarkSide As Boolean = False

    ' Dark side monster names
    Dim monNameDark(94) As String

    ' Clouds monster names
    Dim monNameClouds(89) As String

    ' Dark side object names
    Dim objNameDark(67) As String

    ' Clouds object names
    Dim objNameClouds(120) As String

    ' The path of the open archive, which Save writes back to
    Private saveFileName As String

End Class
