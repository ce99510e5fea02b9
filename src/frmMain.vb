<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers run before this line, so fAdd, Mpopup and Fcolors already exist before
    ''' any control here is created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer has added no container-owned components, so
        ' it must be checked before disposing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must always run, because it disposes the form's own handle and its child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents outprintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewRunKeys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExtractCS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Image1 As System.Windows.Forms.ImageList

    Dim instance As ContextMenu
    Dim handler As EventHandler
    ''' <summary>
    ''' A Visual Basic array bound is the highest index, so IND holds 11 elements, 0 through 10.
    ''' </summary>
    Dim IND(10) As Integer
    Dim File As String

    Dim NewFile As String
    Dim Loaded As Boolean
    Dim index As Integer
    Private GC As System.Drawing.Color
    ''' <summary>
    ''' These arrays are declared without bounds and are Nothing until an array is assigned.
    ''' </summary>
    Public col() As Colors
    Public CarInfo() As Cars
    Public CarInfo4() As Cars4
    ''' <summary>
    ''' Each of these forms is first created along with the main form. WithEvents lets this form
    ''' handle their events.
    ''' </summary>
    Private WithEvents fAdd As New frmAdd
    Private WithEvents Mpopup As New frmPopUp
    Private WithEvents Fcolors As New frmColors
    Private popCl As Integer
    Public tempstr As String
    Public FileFormat As String
    ''' <summary>
    ''' This two-dimensional array is also Nothing until it is assigned.
    ''' </summary>
    Private ComArr As String(,)

End Class
