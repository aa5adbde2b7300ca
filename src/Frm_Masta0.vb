' Declares the controls, print components and private state of a Windows Forms window built around
' three hierarchical flex grids, each with its own group box, panel and label, plus edit frames,
' buttons, a context menu and a file menu with print items. The constructor builds every control
' first and then attaches the form as a child of MDIFEL, showing that parent, so the form opens
' inside it. Dispose releases the designer's component container before the base form cleans up.
' The private arrays declared with (2) each hold three slots, indexes 0 to 2, the same count as
' the grids.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Frm_Masta0
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only when Disposing is True, that is, on an explicit
        ' Dispose rather than from the finalizer.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own resources are always freed.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in the rest of this partial class bind to these controls with
    ''' Handles clauses. InitializeComponent creates the controls before any handler can fire.
    ''' </summary>
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents CancelB As System.Windows.Forms.Button
    Public WithEvents UpButton As System.Windows.Forms.Button
    Public WithEvents Txt_kana As System.Windows.Forms.TextBox
    Public WithEvents Txt_name As System.Windows.Forms.TextBox
    Public WithEvents lblCode As System.Windows.Forms.Label
    Public WithEvents UpdShape As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents UpdFrame As System.Windows.Forms.GroupBox
    Public WithEvents AddButton0 As System.Windows.Forms.Button
    Public WithEvents CancellButton0 As System.Windows.Forms.Button
    Public WithEvents SaveButton0 As System.Windows.Forms.Button
    Public WithEvents Frame30 As System.Windows.Forms.GroupBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label00 As System.Windows.Forms.Label
    Public WithEvents Frame0 As System.Windows.Forms.GroupBox
    Public WithEvents AddButton1 As System.Windows.Forms.Button
    Public WithEvents CancellButton1 As System.Windows.Forms.Button
    Public WithEvents SaveButton1 As System.Windows.Forms.Button
    Public WithEvents Frame31 As System.Windows.Forms.GroupBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label01 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents SaveButton2 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMenuItemUpd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMenuItemDel As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These three grids are ActiveX controls hosted through interop wrappers, so the underlying
    ''' COM control must be registered on the machine at run time.
    ''' </summary>
    Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents lblGrid2 As System.Windows.Forms.Label
    Friend WithEvents lblGrid3 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The preview dialog and the print dialog both work with this document's page events.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Picture2 As System.Windows.Forms.PictureBox
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelWaku As System.Windows.Forms.Panel

	'変更があった場合に印刷する
	Dim fChange(2) As Boolean
    Dim cMsg As String
    'ソート番号
    Dim GridSort(2) As Short
    '前回のソートの行番号
    Dim GridRow(2) As Integer

    Dim FlxSet As Boolean

    '前回、押されたフレームバーのTopの位置
    Dim TopClick(2) As Single
    ''' <summary>
    ''' In VB the bound is the last index, so (3) gives four slots, 0 to 3, one more than the
    ''' grid-sized arrays.
    ''' </summary>
    Dim MCheckBoxs(3) As CheckBox


    ''' <summary>
    ''' A single As clause covers both names, so MousePointx and MousePointy are both Single.
    ''' </summary>
    Dim MousePointx, MousePointy As Single

    Dim CurrentPage As Integer
    Dim PriMarg As SetubiModule.PrintMargin

    '印刷改頁数
    Dim PriCount As Integer
    Dim EndPage As Integer
    Dim backset As Integer

    Dim DefaultLandscape As Boolean

    ''' <summary>
    ''' The order matters: InitializeComponent must run before anything touches the controls, and
    ''' the MDI parent is set only after that.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Assigning MdiParent needs MDIFEL to be an MDI container. This happens before the form is
        ' shown, so it opens in the parent's client area.
        MdiParent = MDIFEL
        ' If the parent is already visible, Show does nothing. If it is not, this call brings it
        ' up, so the child has a window to appear in.
        MDIFEL.Show()

    End Sub

End Class
