' Windows form whose Activated handler refreshes two combo boxes on demand: when the grid has 8
' columns, each combo whose flag is 1 is cleared, refilled by its Set routine and has its flag
' reset to 0.
Partial Friend Class Frm_Masta1
    Inherits System.Windows.Forms.Form

    Public WithEvents Frame30 As System.Windows.Forms.GroupBox
    Public WithEvents AddButton0 As System.Windows.Forms.Button
    Public WithEvents CancellButton0 As System.Windows.Forms.Button
    Public WithEvents SaveButton0 As System.Windows.Forms.Button
    Public WithEvents Frame31 As System.Windows.Forms.GroupBox
    Public WithEvents AddButton1 As System.Windows.Forms.Button
    Public WithEvents CancellButton1 As System.Windows.Forms.Button
    Public WithEvents SaveButton1 As System.Windows.Forms.Button
    Public WithEvents Frame21 As System.Windows.Forms.GroupBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents TabBack As System.Windows.Forms.Label

    Private WithEvents clsTxt_nameFuri As IMEComp.Furigana

#Region "Form Loadイベント"

    'タブが変更された時のイベント処理
    Private Sub Frm_Masta1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' The refill happens only while the grid has 8 columns; with any other count the flags
        ' stay at 1, so the refill waits for a later activation.
        If MSHFlexGrid1.Cols = 8 Then
            If mst1_flg1 = 1 Then
                Combo10.Items.Clear()
                Combo10_Set()
                ' With the flag back at 0, later activations skip this refill until the flag is
                ' set to 1 again.
                mst1_flg1 = 0
            End If
            If mst1_flg2 = 1 Then
                Combo20.Items.Clear()
                Combo20_Set()
                mst1_flg2 = 0
            End If
        End If

    End Sub

#End Region

End Class
