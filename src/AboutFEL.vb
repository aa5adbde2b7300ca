''' <summary>
''' バージョン情報: the program's name, version, copyright and description from My.Application.Info.
''' </summary>
Public Class AboutFEL
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button

    Public Sub New()
        LabelInfo = New System.Windows.Forms.Label With {.Location = New Point(12, 12), .Size = New Size(330, 110)}
        ' Setting DialogResult lets a click close the form and return OK to ShowDialog, with no
        ' Click handler needed.
        OKButton = New System.Windows.Forms.Button With {.Text = "OK", .Location = New Point(267, 130), .Size = New Size(75, 23), .DialogResult = DialogResult.OK}
        Controls.AddRange(New Control() {LabelInfo, OKButton})
        ' The same button is both Accept and Cancel, so Enter and Esc each close the dialog with
        ' OK.
        AcceptButton = OKButton
        CancelButton = OKButton
        ClientSize = New Size(354, 165)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub AboutFEL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            ' The caption and label are filled at Load from the assembly information, not in the
            ' constructor.
            Text = .Title & " のバージョン情報"
            LabelInfo.Text = .ProductName & vbCrLf & "バージョン " & .Version.ToString & vbCrLf & .Copyright & vbCrLf & .CompanyName & vbCrLf & vbCrLf & .Description
        End With
    End Sub
End Class
