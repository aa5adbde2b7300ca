' Holds the designer-managed half of an MDI child form: its controls (two ActiveX flex grids, a
' date picker, a trackbar, picture boxes) and form-level state for grid editing, calendar input,
' picture sizing and printing. The constructor builds the controls, attaches the form to the
' shared MDI parent and shows that parent, and disposal releases the designer's component
' container.
Imports JRO
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Frm_Setubi
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in the other part of this partial class bind to these controls with
    ''' a Handles clause.
    ''' </summary>
    Friend WithEvents Btn_Play As System.Windows.Forms.Button
    Friend WithEvents Btn_Stop As System.Windows.Forms.Button
    Friend WithEvents TBar_Position As System.Windows.Forms.TrackBar
    Friend WithEvents SBLbl_Position As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Picture4 As System.Windows.Forms.PictureBox
    Friend WithEvents Picture5 As System.Windows.Forms.PictureBox
    Friend WithEvents DTPicker1 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Both grids are ActiveX wrappers, so the COM control must be registered on the machine at run
    ''' time.
    ''' </summary>
    Friend WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    '// 宣言部
    Public DataMode As Short '0=MPの表示,1=楽々設計

    Public ClickFlg As Boolean '//布基礎SC<->SC移動可否フラグ

    Private IsInitializing As Boolean '// MSHFlexGrid1  At 初期化状態 =True

    Private KarentRow As Integer  ' サムネール時、 Flex1 選択行間接対策

    Private Changeflg As Boolean  ' MSHFlexGridを操作したか！
    Private Flex2Row As Integer  ' Flexの行をKeepバックアップ　m
    Private FlexBack As String   ' Flex2の行 Col3　項目
    Private FlexRow As Integer
    Private MojiBack As String   ' メモ のKeep 

    Private DTPPrev As String '// ｶﾚﾝﾀﾞｰコントロール許可
    Private DTPVali As Boolean '// ｶﾚﾝﾀﾞーコントロール中信号
    Private DTPAloowOk As Boolean  ' 許可ポイントON,OFF

    Private PicBoxWidth As Integer
    Private PicBoxHeight As Integer
    Private MousePointx As Single
    Private MousePointy As Single

    Private infotxt1 As String
    Private infotxt2 As String

    '//３ 給排水申請書
    Dim CurrentPage As Integer
    Dim PriMarg As PrintMargin
    Dim PriCount As Integer
    Dim EndPage As Integer
    Dim DefaultLandscape As Boolean ' 印刷する場合に横
    Dim labelBoxs As Label()

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' My.Forms returns the project's default MDIFEL instance and creates it on first use, so
        ' each instance of this form becomes a child of that one parent window.
        MdiParent = My.Forms.MDIFEL
        ' The parent is shown here rather than by the caller, so creating this form is enough to
        ' bring the MDI container up.
        My.Forms.MDIFEL.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; on the finalizer path
        ' disposing is False and they are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form call runs in both paths so the window and its child controls are still
        ' torn down.
        MyBase.Dispose(disposing)
    End Sub

End Class
