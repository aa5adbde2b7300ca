Partial Class Frm_Masta0
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents CancellButton2 As System.Windows.Forms.Button
    Public WithEvents AddButton2 As System.Windows.Forms.Button
    Public WithEvents Frame32 As System.Windows.Forms.GroupBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label02 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents Label0 As System.Windows.Forms.Label
    Public WithEvents Shape0 As System.Windows.Forms.Label
#End Region 
End Class
