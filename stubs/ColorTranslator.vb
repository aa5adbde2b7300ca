' Stand-in for System.Drawing.ColorTranslator.FromOle/ToOle: Mono's ignore the OLE system
' colours (&H800000xx), which the grids use for their highlight, and return unnamed colours where
' .NET returns the named one. Only these two members are called.
Namespace Global.System.Drawing
    Public NotInheritable Class ColorTranslator
        ' Windows COLOR_* indexes 0 to 30, the low byte of an OLE system colour.
        Private Shared ReadOnly SysColors As KnownColor() = {
            KnownColor.ScrollBar, KnownColor.Desktop, KnownColor.ActiveCaption, KnownColor.InactiveCaption,
            KnownColor.Menu, KnownColor.Window, KnownColor.WindowFrame, KnownColor.MenuText,
            KnownColor.WindowText, KnownColor.ActiveCaptionText, KnownColor.ActiveBorder, KnownColor.InactiveBorder,
            KnownColor.AppWorkspace, KnownColor.Highlight, KnownColor.HighlightText, KnownColor.Control,
            KnownColor.ControlDark, KnownColor.GrayText, KnownColor.ControlText, KnownColor.InactiveCaptionText,
            KnownColor.ControlLightLight, KnownColor.ControlDarkDark, KnownColor.ControlLight, KnownColor.InfoText,
            KnownColor.Info, KnownColor.Control, KnownColor.HotTrack, KnownColor.GradientActiveCaption,
            KnownColor.GradientInactiveCaption, KnownColor.MenuHighlight, KnownColor.MenuBar}

        Public Shared Function FromOle(ByVal oleColor As Integer) As Color
            If (oleColor And &HFF000000) = &H80000000 AndAlso (oleColor And &HFF) < SysColors.Length Then
                Return Color.FromKnownColor(SysColors(oleColor And &HFF))
            End If
            ' Like .NET, a value that a named colour has comes back as that named colour.
            Dim c As Color = Color.FromArgb(oleColor And &HFF, (oleColor >> 8) And &HFF, (oleColor >> 16) And &HFF)
            For k As KnownColor = KnownColor.Transparent To KnownColor.YellowGreen
                If Color.FromKnownColor(k).ToArgb() = c.ToArgb() Then Return Color.FromKnownColor(k)
            Next
            Return c
        End Function

        Public Shared Function ToOle(ByVal c As Color) As Integer
            If c.IsSystemColor Then
                Dim i As Integer = Array.IndexOf(SysColors, c.ToKnownColor())
                If i >= 0 Then Return &H80000000 Or i
            End If
            Return c.R Or (CInt(c.G) << 8) Or (CInt(c.B) << 16)
        End Function
    End Class
End Namespace
