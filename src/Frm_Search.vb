' Declares the search form's designer-built controls and the state it keeps between events: a
' table of search results, current and backup row indexes, grid sort and click positions, two
' pairs of key strings, dates and data types, and page counters for printing. The constructor
' builds the controls first, then makes the form a child of MDIFEL and shows that parent. Dispose
' frees the designer's component container only on an explicit dispose.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Data
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Frm_Search
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

        Me.MdiParent = MDIFEL
        ' MdiParent is set only after InitializeComponent has built the controls, and MDIFEL is
        ' shown so the child form has a visible container to open inside.
        MDIFEL.Show()

    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' When Disposing is False, the components container is left alone, but the base Dispose
        ' still runs in both cases.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBMS As System.Windows.Forms.GroupBox
    Friend WithEvents RadioS1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioS2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupKMS As System.Windows.Forms.GroupBox
    Friend WithEvents RadioK1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioK2 As System.Windows.Forms.RadioButton
#End Region 

    Dim IsInitializing As Boolean
	'DB
	Dim searchRs As DataTable
	'SearchResult Data tbl
	Dim KarentRow, KarentRowBak As Integer
	'Row
    Private GridRow1 As Integer
	Private GridSort As Short
	'grid column
	Private MousePointx As Single
	Private MousePointy As Single
	Private KeyData1 As String
	Private KeyData2 As String
	Private keydate1 As Date
	Private keydate2 As Date
	Private datatype1 As String
	Private datatype2 As String
	Private TopClick As Single

	'Print-------------------------------------------------------
	'Print Form Data      078
	Dim CurrentPage As Integer
	Dim PriMarg As SetubiModule.PrintMargin

	Dim PriCount As Integer
	Dim EndPage As Integer
	'     0 = no data
	'   other= End  Page
	Dim DefaultLandscape As Boolean
	
    Dim cmberr As Boolean
End Class
