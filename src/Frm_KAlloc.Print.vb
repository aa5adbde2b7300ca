' Prints and previews a paged table built from the rows of two flex grids, MSHFlexGrid2 followed
' by MSHFlexGrid3, with the text of Lbl_klist as the title. The menu handlers adjust the page
' settings, open a preview or send the document to the printer. Each of these ends with
' PrintDocument1 raising PrintPage once per page. PrintPage works in millimetres, draws a heading
' row and then as many 6 mm rows as fit, and keeps its place between pages in the form fields
' CurrentPage, PriCount, PriCount2 and PriNo. It resets those row cursors only when CurrentPage is
' 0 at the start of a page, which the preview handler sets and the last page of a run restores.
Option Strict On
Option Explicit On
Partial Friend Class Frm_KAlloc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zero-based index of the page being drawn. A value of 0 tells PrintPage to restart at the
    ''' first grid rows, and PrintPage sets it back to 0 after the last page.
    ''' </summary>
    Private CurrentPage As Integer
    ''' <summary>
    ''' Margins and paper size converted to whole millimetres, refilled from PrintDocument1's
    ''' settings on every page.
    ''' </summary>
    Private PriMarg As PrintMargin
    ''' <summary>
    ''' Next MSHFlexGrid2 row to print. Row 0 holds the grid headings, so a run starts at 1, and a
    ''' value of Rows marks the grid as finished.
    ''' </summary>
    Private PriCount As Integer
    ''' <summary>
    ''' The same kind of row cursor, kept for MSHFlexGrid3.
    ''' </summary>
    Private PriCount2 As Integer
    ''' <summary>
    ''' Running number shown in the NO column, counted across both grids and all pages of a run.
    ''' </summary>
    Private PriNo As Integer
    ''' <summary>
    ''' Taken from PrintDialog1's MaximumPage each time the preview opens.
    ''' </summary>
    Private EndPage As Integer

    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click
        ' PageSettings margins are in hundredths of an inch, and multiplying by 0.254 gives
        ' millimetres, so 100 becomes 25.4 and is stored as 25. The values are saved here so that
        ' Cancel can put them back.
        PriMarg.Landscape = PrintDocument1.DefaultPageSettings.Landscape
        PriMarg.Left = CType((PrintDocument1.DefaultPageSettings.Margins.Left * 0.254F), Integer)
        PriMarg.Top = CType((PrintDocument1.DefaultPageSettings.Margins.Top * 0.254F), Integer)
        PriMarg.Bottom = CType((PrintDocument1.DefaultPageSettings.Margins.Bottom * 0.254F), Integer)
        PriMarg.Right = CType((PrintDocument1.DefaultPageSettings.Margins.Right * 0.254F), Integer)
        Dim pageDig As New PageSetupDialog
        ' Once Document is set, the dialog edits PrintDocument1's own DefaultPageSettings, so the
        ' assignments below and the user's changes land on the document at once; that is why the
        ' Cancel branch has to write the saved values back.
        pageDig.Document = PrintDocument1
        pageDig.PageSettings.Landscape = PriMarg.Landscape
        pageDig.PageSettings.Margins.Left = CInt(PriMarg.Left * 10)
        pageDig.PageSettings.Margins.Top = PriMarg.Top * 10
        pageDig.PageSettings.Margins.Right = PriMarg.Right * 10
        pageDig.PageSettings.Margins.Bottom = PriMarg.Bottom * 10
        ' On OK the changed settings stay on the document, and the preview opens straight away to
        ' show them.
        If pageDig.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Console.WriteLine(pageDig.PageSettings.Margins)
            PrintPreviewToolStripMenuItem_Click(sender, e)
        Else
            ' Cancel converts the saved millimetres back to hundredths of an inch, so 25 / 0.254 =
            ' 98.4 is written as 98 and the round trip goes through whole millimetres.
            PrintDocument1.DefaultPageSettings.Landscape = PriMarg.Landscape
            PrintDocument1.DefaultPageSettings.Margins.Left = CType((PriMarg.Left / 0.254F), Integer)
            PrintDocument1.DefaultPageSettings.Margins.Top = CType((PriMarg.Top / 0.254F), Integer)
            PrintDocument1.DefaultPageSettings.Margins.Bottom = CType((PriMarg.Bottom / 0.254F), Integer)
            PrintDocument1.DefaultPageSettings.Margins.Right = CType((PriMarg.Right / 0.254F), Integer)
        End If

    End Sub

    ''' <summary>
    ''' Runs once per page. Each call redraws the title and heading, then prints grid 2 rows from
    ''' PriCount until the page is full or the grid ends. It then continues with grid 3 rows from
    ''' PriCount2 on the same page and uses HasMorePages to tell the printing system whether to call
    ''' again.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Margins are re-read on every page, so changes made in page setup apply to the next
        ' preview or print.
        PriMarg.Left = CType((PrintDocument1.DefaultPageSettings.Margins.Left * 0.254F), Integer)
        PriMarg.Top = CType((PrintDocument1.DefaultPageSettings.Margins.Top * 0.254F), Integer)
        PriMarg.Bottom = CType((PrintDocument1.DefaultPageSettings.Margins.Bottom * 0.254F), Integer)
        PriMarg.Right = CType((PrintDocument1.DefaultPageSettings.Margins.Right * 0.254F), Integer)
        ' PaperSize is given in portrait orientation, so landscape swaps width and height.
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            PriMarg.PaperHeight = CType((PrintDocument1.DefaultPageSettings.PaperSize.Height * 0.254F), Integer)
            PriMarg.PaperWidth = CType((PrintDocument1.DefaultPageSettings.PaperSize.Width * 0.254F), Integer)
        Else
            PriMarg.PaperWidth = CType((PrintDocument1.DefaultPageSettings.PaperSize.Height * 0.254F), Integer)
            PriMarg.PaperHeight = CType((PrintDocument1.DefaultPageSettings.PaperSize.Width * 0.254F), Integer)
        End If
        ' Line Height for note
        Dim GyouTpNote As Integer = PriMarg.Top + 6
        ' line Count per page for note
        Dim PagelnNote As Integer = CInt(PriMarg.PaperHeight - GyouTpNote - PriMarg.Bottom) \ 10
        ' Define print range, height
        Dim PriLim As Integer = PagelnNote * 10
        ' Line Count per page for long form
        Dim PageMaxln As Integer = CInt(PriMarg.PaperWidth - PriMarg.Left - PriMarg.Right) \ 50

        ' Define print range, width
        Dim Yoko As Integer = PageMaxln * 50
        ' Bottom limit of the table: rows stop once the lower edge of the last drawn row reaches
        ' it. For A4 portrait (height 1169) with margins of 100, PaperHeight is 297, GyouTpNote is
        ' 25 + 6 = 31, PagelnNote is (297 - 31 - 25) \ 10 = 24, PriLim is 240 and PrintB is 271.
        Dim PrintB As Integer = GyouTpNote + PriLim
        Dim harea As Drawing2D.LinearGradientBrush
        Dim h2area As Drawing2D.HatchBrush
        Dim str As String
        Dim font1 As Font
        Dim font2 As Font
        Dim g As System.Drawing.Graphics
        Dim Smoji As Short = 1
        Dim format As StringFormat
        Dim Pen1 As System.Drawing.Pen
        Dim Pen2 As System.Drawing.Pen
        Dim Pen3 As System.Drawing.Pen
        Dim Pen4 As System.Drawing.Pen
        Dim Pen5 As System.Drawing.Pen
        Dim RectHead1 As System.Drawing.RectangleF
        Dim rect1 As System.Drawing.RectangleF
        Dim rect2 As System.Drawing.RectangleF
        Dim rect3 As System.Drawing.RectangleF
        Dim rect4 As System.Drawing.RectangleF
        Dim rect5 As System.Drawing.RectangleF
        Dim rect6 As System.Drawing.RectangleF
        Dim rect7 As System.Drawing.RectangleF
        Dim i As Integer
        Dim l As Integer
        Dim TitleW As Integer
        Dim SassyGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            PriMarg.PaperHeight = CType((PrintDocument1.DefaultPageSettings.PaperSize.Height * 0.254F), Integer)
            PriMarg.PaperWidth = CType((PrintDocument1.DefaultPageSettings.PaperSize.Width * 0.254F), Integer)
        Else
            PriMarg.PaperWidth = CType((PrintDocument1.DefaultPageSettings.PaperSize.Height * 0.254F), Integer)
            PriMarg.PaperHeight = CType((PrintDocument1.DefaultPageSettings.PaperSize.Width * 0.254F), Integer)
        End If

        GyouTpNote = PriMarg.Top + 6
        PagelnNote = CInt(PriMarg.PaperHeight - GyouTpNote - PriMarg.Bottom) \ 10
        PriLim = PagelnNote * 10
        PageMaxln = CInt(PriMarg.PaperWidth - PriMarg.Left - PriMarg.Right) \ 50
        Yoko = PageMaxln * 50


        PrintB = GyouTpNote + PriLim

        ' This is the same Graphics object as e.Graphics, so the PageUnit set through g applies to
        ' every e.Graphics call below.
        g = CType(e.Graphics, System.Drawing.Graphics)
        Pen1 = New System.Drawing.Pen(Drawing.Color.Blue, 0.8)
        Pen2 = New System.Drawing.Pen(Drawing.Color.Red, 0.3)
        Pen3 = New System.Drawing.Pen(Drawing.Color.Green, 0.5)
        Pen5 = New System.Drawing.Pen(Drawing.Color.Blue, 2)

        harea = New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 100), New PointF(210, 100), Drawing.Color.Red, Drawing.Color.Wheat)
        h2area = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Cross, Drawing.Color.Green)
        ' font1 is used for the title and font2 for the heading and cell text.
        font1 = New System.Drawing.Font("ＭＳ 明朝", 14, System.Drawing.FontStyle.Bold)
        font2 = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)

        Smoji = 1
        str = ""

        Pen4 = New System.Drawing.Pen(Drawing.Color.Green, 0.2)

        format = New StringFormat()
        ' NoWrap keeps the centered heading and cell texts on a single line.
        format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoWrap
        ' The table width is fixed at 222 mm whatever the paper and margins; the last cell, at 195
        ' mm with width 27, ends exactly there.
        Yoko = 222

        ' ページの単位をミリに出力
        g.PageUnit = GraphicsUnit.Millimeter
        ' Start of a run: both grids restart at row 1, just after their heading rows, and
        ' numbering restarts.
        If CurrentPage = 0 Then
            PriCount = 1
            PriCount2 = 1
            PriNo = 0
        End If

        str = Lbl_klist.Text
        ' The title goes in the 6 mm band between the top margin and GyouTpNote.
        e.Graphics.DrawString(str, font1, Brushes.Blue, CSng(PriMarg.Left), CSng(PriMarg.Top))

        ' Heading cells start Smoji (1 mm) below the line top. Their left edges sit at 0, 12, 37,
        ' 60, 100, 137, 162 and 195 mm from the left margin, while the divider lines drawn below
        ' sit at 12, 37, 57, 97, 137, 162 and 192 mm.
        rect1 = New System.Drawing.RectangleF(PriMarg.Left, GyouTpNote + Smoji, 12, 0.254F * font2.Height)
        TitleW = 25
        rect2 = New System.Drawing.RectangleF(PriMarg.Left + 12, GyouTpNote + Smoji, TitleW, 0.254F * font2.Height)
        TitleW = 20
        rect3 = New System.Drawing.RectangleF(PriMarg.Left + 37, GyouTpNote + Smoji, TitleW, 0.254F * font2.Height)
        TitleW = 37
        rect4 = New System.Drawing.RectangleF(PriMarg.Left + 60, GyouTpNote + Smoji, TitleW, 0.254F * font2.Height)
        TitleW = 67
        rect5 = New System.Drawing.RectangleF(PriMarg.Left + 100, GyouTpNote + Smoji, TitleW, 0.254F * font2.Height)
        TitleW = 25
        rect6 = New System.Drawing.RectangleF(PriMarg.Left + 137, GyouTpNote + Smoji, TitleW, 0.254F * font2.Height)
        TitleW = 30
        rect7 = New System.Drawing.RectangleF(PriMarg.Left + 162, GyouTpNote + Smoji, TitleW, 0.254F * font2.Height)
        TitleW = 27
        RectHead1 = New System.Drawing.RectangleF(PriMarg.Left + 195, GyouTpNote + Smoji, TitleW, 0.254F * font2.Height)


        ' The page number is 1-based and is drawn right-aligned in the last column's cell, lifted
        ' 6 mm into the title band. The alignment then returns to Center for the heading cells.
        str = "P." & (CurrentPage + 1)
        RectHead1.Y = GyouTpNote + Smoji - 6
        format.Alignment = StringAlignment.Far
        e.Graphics.DrawString(str, font2, Brushes.Black, RectHead1, format)
        RectHead1.Y = GyouTpNote + Smoji
        format.Alignment = StringAlignment.Center

        i = 1
        ' Grid row 0 supplies the heading texts, and grid columns 2 to 8 fill the seven text
        ' columns after NO.
        SassyGrid = MSHFlexGrid2

        e.Graphics.DrawString("NO", font2, Brushes.Black, rect1, format)
        str = Mid(SassyGrid.TextMatrix(0, 2), 1)
        str = Trim(str)
        e.Graphics.DrawString(str, font2, Brushes.Black, rect2, format)

        str = Mid(SassyGrid.TextMatrix(0, 3), 1)
        str = Trim(str)
        e.Graphics.DrawString(str, font2, Brushes.Black, rect3, format)

        str = Mid(SassyGrid.TextMatrix(0, 4), 1)
        str = Trim(str)
        ' Columns 4, 5 and 8 are drawn without format, so they take the default left alignment and
        ' may wrap, unlike the centered single-line cells.
        e.Graphics.DrawString(str, font2, Brushes.Black, rect4)
        str = Mid(SassyGrid.TextMatrix(0, 5), 1)
        str = Trim(str)
        e.Graphics.DrawString(str, font2, Brushes.Black, rect5)
        str = Mid(SassyGrid.TextMatrix(0, 6), 1)
        str = Trim(str)
        e.Graphics.DrawString(str, font2, Brushes.Black, rect6, format)
        str = Mid(SassyGrid.TextMatrix(0, 7), 1)
        str = Trim(str)
        e.Graphics.DrawString(str, font2, Brushes.Black, rect7, format)
        str = Mid(SassyGrid.TextMatrix(0, 8), 1)
        str = Trim(str)
        e.Graphics.DrawString(str, font2, Brushes.Black, RectHead1)
        ' A blue rule goes under the heading row, then green dividers run down its height.
        e.Graphics.DrawLine(Pen1, PriMarg.Left, GyouTpNote + 6, Yoko + PriMarg.Left, GyouTpNote + 6)
        e.Graphics.DrawLine(Pen3, 12 + PriMarg.Left, GyouTpNote, 12 + PriMarg.Left, GyouTpNote + 6)
        e.Graphics.DrawLine(Pen3, 37 + PriMarg.Left, GyouTpNote, 37 + PriMarg.Left, GyouTpNote + 6)
        e.Graphics.DrawLine(Pen3, 57 + PriMarg.Left, GyouTpNote, 57 + PriMarg.Left, GyouTpNote + 6)
        e.Graphics.DrawLine(Pen3, 97 + PriMarg.Left, GyouTpNote, 97 + PriMarg.Left, GyouTpNote + 6)
        e.Graphics.DrawLine(Pen3, 137 + PriMarg.Left, GyouTpNote, 137 + PriMarg.Left, GyouTpNote + 6)
        e.Graphics.DrawLine(Pen3, 162 + PriMarg.Left, GyouTpNote, 162 + PriMarg.Left, GyouTpNote + 6)
        e.Graphics.DrawLine(Pen3, 192 + PriMarg.Left, GyouTpNote, 192 + PriMarg.Left, GyouTpNote + 6)
        ' A grid with only its heading row prints nothing.
        If SassyGrid.Rows > 1 Then
            ' i counts the lines on this page, heading included, so grid 3 rows carry on below
            ' grid 2 rows. With the A4 figures above, the check fires at i = 40, giving 39 data
            ' rows per page.
            For l = PriCount To SassyGrid.Rows - 1

                ' When the page is full, this row is saved so that the next page starts with it.
                If (i * 6 + GyouTpNote) >= PrintB Then
                    PriCount = l
                    Exit For
                End If
                i = i + 1
                PriNo = PriNo + 1
                str = CStr(PriNo)
                ' The row band runs from (i - 1) * 6 to i * 6 below GyouTpNote, and the text sits
                ' Smoji lower than the band's top.
                rect1.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect1, format)
                str = SassyGrid.TextMatrix(l, 2)
                rect2.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect2, format)
                str = SassyGrid.TextMatrix(l, 3)
                rect3.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect3, format)

                str = SassyGrid.TextMatrix(l, 4)
                rect4.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect4)
                str = SassyGrid.TextMatrix(l, 5)
                rect5.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect5)
                str = SassyGrid.TextMatrix(l, 6)
                rect6.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect6, format)
                str = SassyGrid.TextMatrix(l, 7)
                rect7.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect7, format)
                str = SassyGrid.TextMatrix(l, 8)
                RectHead1.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, RectHead1)
                ' A red rule goes under the row, with green dividers down its height.
                e.Graphics.DrawLine(Pen2, PriMarg.Left, i * 6 + GyouTpNote, Yoko + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 12 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 12 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 37 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 37 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 57 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 57 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 97 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 97 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 137 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 137 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 162 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 162 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 192 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 192 + PriMarg.Left, i * 6 + GyouTpNote)

            Next l

        End If
        ' A loop that runs to the end leaves l at Rows, one past the last row, so l > Rows - 1
        ' marks grid 2 as done (as does an empty grid 2). Storing it in PriCount keeps the grid 2
        ' loop from running on later pages, which then go straight to grid 3.
        If l > SassyGrid.Rows - 1 Or SassyGrid.Rows < 2 Then
            ' For an empty grid 2, PriCount keeps its value; the grid 2 loop never runs for it
            ' anyway.
            If l > SassyGrid.Rows - 1 Then PriCount = l
        Else
            ' Grid 2 still has rows, so the page is closed with a border around the heading and
            ' rows and the method returns, leaving grid 3 to wait until grid 2 is done.
            e.HasMorePages = True
            CurrentPage = CurrentPage + 1
            e.Graphics.DrawRectangle(Pen1, PriMarg.Left, GyouTpNote, Yoko, i * 6)
            Exit Sub
        End If
        SassyGrid = Nothing

        ' Grid 3 rows follow on the same page right after the last grid 2 row, because i carries
        ' on.
        SassyGrid = MSHFlexGrid3
        If SassyGrid.Rows > 1 Then
            ' Page breaks work as for grid 2, but with PriCount2 as the cursor.
            For l = PriCount2 To SassyGrid.Rows - 1

                If (i * 6 + GyouTpNote) >= PrintB Then
                    PriCount2 = l
                    Exit For
                End If
                i = i + 1
                PriNo = PriNo + 1

                str = CStr(PriNo)
                rect1.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect1, format)
                str = SassyGrid.TextMatrix(l, 2)
                rect2.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect2, format)
                str = SassyGrid.TextMatrix(l, 3)
                rect3.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect3, format)

                str = SassyGrid.TextMatrix(l, 4)
                rect4.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect4)
                str = SassyGrid.TextMatrix(l, 5)
                rect5.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect5)
                str = SassyGrid.TextMatrix(l, 6)
                rect6.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect6, format)
                str = SassyGrid.TextMatrix(l, 7)
                rect7.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, rect7, format)
                str = SassyGrid.TextMatrix(l, 8)
                RectHead1.Y = (i - 1) * 6 + GyouTpNote + Smoji
                e.Graphics.DrawString(str, font2, Brushes.Black, RectHead1)
                e.Graphics.DrawLine(Pen2, PriMarg.Left, i * 6 + GyouTpNote, Yoko + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 12 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 12 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 37 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 37 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 57 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 57 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 97 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 97 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 137 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 137 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 162 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 162 + PriMarg.Left, i * 6 + GyouTpNote)
                e.Graphics.DrawLine(Pen3, 192 + PriMarg.Left, (i - 1) * 6 + GyouTpNote, 192 + PriMarg.Left, i * 6 + GyouTpNote)

            Next l

        End If
        ' Resetting CurrentPage to 0 ends the run, so the next preview or print starts again at
        ' the first rows. A page break leaves l at the row still to print.
        If l > SassyGrid.Rows - 1 Or SassyGrid.Rows < 2 Then
            e.HasMorePages = False
            CurrentPage = 0
        Else
            ' Grid 3 stopped at a full page, and PriCount2 already holds the next row to print.
            e.HasMorePages = True
            CurrentPage = CurrentPage + 1
        End If


        SassyGrid = Nothing
        ' The outer border runs from the heading top down i lines, enclosing every line drawn on
        ' this page.
        e.Graphics.DrawRectangle(Pen1, PriMarg.Left, GyouTpNote, Yoko, i * 6)


    End Sub

    ''' <summary>
    ''' Starts a new run at page 0, then sizes the preview window from the paper size, capped to
    ''' MDIFEL's size less 20 and scaled down. For A4 portrait (827 by 1169) inside an MDIFEL of
    ''' 1280 by 1000, the height is capped to 980 and the window becomes 645 by 784.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Dim WgridS As Integer
        Dim HgridS As Integer
        Dim SizeGrid As Size
        Me.ActivateMdiChild(Me.ActiveMdiChild)
        ' PrintPage treats CurrentPage 0 as the start of a run and resets its row cursors, so the
        ' preview always begins at the first grid rows.
        CurrentPage = 0
        PrintPreviewDialog1.Document = Me.PrintDocument1
        PrintPreviewDialog1.StartPosition = FormStartPosition.CenterScreen
        PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
        EndPage = PrintDialog1.PrinterSettings.MaximumPage
        PrintPreviewDialog1.PrintPreviewControl.Zoom = 0.75
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            WgridS = PrintDocument1.DefaultPageSettings.PaperSize.Width
            HgridS = PrintDocument1.DefaultPageSettings.PaperSize.Height

            If WgridS >= MDIFEL.Width - 20 Then
                WgridS = MDIFEL.Width - 20
            End If
            If HgridS >= MDIFEL.Height - 20 Then
                HgridS = MDIFEL.Height - 20
            End If
            PrintPreviewDialog1.Size = New Size(CInt(WgridS * 0.78), CInt(HgridS * 0.8))
        Else

            ' Landscape swaps the paper sides, and the window uses slightly different scale
            ' factors.
            HgridS = PrintDocument1.DefaultPageSettings.PaperSize.Width
            WgridS = PrintDocument1.DefaultPageSettings.PaperSize.Height


            If WgridS >= MDIFEL.Width - 20 Then
                WgridS = MDIFEL.Width - 20
            End If
            If HgridS >= MDIFEL.Height - 20 Then
                HgridS = MDIFEL.Height - 20
            End If
            PrintPreviewDialog1.Size = New Size(CInt(WgridS * 0.75), CInt(HgridS * 0.82))

        End If

        ' AutoZoom lets the control refit the page to the window, taking over from the fixed 0.75
        ' zoom set above.
        PrintPreviewDialog1.PrintPreviewControl.AutoZoom = True
        PrintPreviewDialog1.PrintPreviewControl.AutoSize = True
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Prints only after the user confirms the printer dialog. The pages come from the same
    ''' PrintPage handler that draws the preview.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' PrintPage starts from the current CurrentPage, which is 0 after any run that
            ' finished. A preview leaves its own controller on the document (Mono), which would
            ' print to the preview again instead of the printer.
            PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
            ' Print raises PrintPage repeatedly until a page leaves HasMorePages False.
            PrintDocument1.Print()
        End If
    End Sub

End Class
