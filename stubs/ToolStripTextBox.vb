' Stand-in for System.Windows.Forms.ToolStripTextBox, used only for the read-only date box in
' MDIFEL's menu bar. Mono's MenuStrip casts every top-level item to ToolStripMenuItem when an MDI
' child's menu merge is reverted, so a real ToolStripTextBox there throws InvalidCastException
' whenever a maximized child window opens. This one is a menu item that shows the text.
Namespace Global.System.Windows.Forms
    Public Class ToolStripTextBox
        Inherits ToolStripMenuItem

        Public Property BorderStyle As BorderStyle
        Public Property CausesValidation As Boolean
        Public Property HideSelection As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property ShortcutsEnabled As Boolean

        Public Property TextBoxTextAlign As HorizontalAlignment
            Get
                Return If(TextAlign = ContentAlignment.MiddleCenter, HorizontalAlignment.Center, HorizontalAlignment.Left)
            End Get
            Set(ByVal value As HorizontalAlignment)
                TextAlign = If(value = HorizontalAlignment.Center, ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft)
            End Set
        End Property
    End Class
End Namespace
