Option Strict Off
Option Explicit On
Namespace IMEComp
''' <summary>
''' Raises Converted with the reading of each input committed into a TextBox.
''' There is no Windows IME on this host, so no reading of a kanji conversion can be asked for:
''' the committed text itself is taken as its reading, kana turned into narrow katakana.
''' </summary>
Public Class Furigana
	Private WithEvents m_TextBox As System.Windows.Forms.TextBox
	Private m_Last As String

	Public Event Converted(ByVal sender As Object, ByVal e As ConvertedEventArgs)

	Public Sub New(ByVal target As System.Windows.Forms.TextBox)
		m_TextBox = target
		m_Last = target.Text
	End Sub

	Private Sub m_TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_TextBox.TextChanged
		Dim now As String = m_TextBox.Text
		Dim head As Integer = 0
		Do While head < m_Last.Length AndAlso head < now.Length AndAlso m_Last(head) = now(head)
			head += 1
		Loop
		Dim tail As Integer = 0
		Do While tail < m_Last.Length - head AndAlso tail < now.Length - head AndAlso m_Last(m_Last.Length - 1 - tail) = now(now.Length - 1 - tail)
			tail += 1
		Loop
		Dim added As String = now.Substring(head, now.Length - head - tail)
		m_Last = now
		If added.Length > 0 Then
			RaiseEvent Converted(Me, New ConvertedEventArgs(StrConv(added, VbStrConv.Katakana Or VbStrConv.Narrow, 1041), added))
		End If
	End Sub
End Class
End Namespace
