' Defines a form that, when constructed, makes the MDIFEL form its MDI parent and shows that
' parent, and that releases its designer component container only on explicit disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Frm_Rireki
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Setting MdiParent makes this form open inside the MDIFEL window, and showing the parent
        ' ensures that window is visible.
        MdiParent = My.Forms.MDIFEL
        My.Forms.MDIFEL.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '---------------------20081016
    Private MousePointx As Single
    Private MousePointy As Single
    Private Flex2Row As Integer
    '----------------------------------
    '印刷用（仮）

End Class
