' Shows the file attached to the current record and prints the record grid as a paged table.
' PicView checks the path and loads image files into PictureBox1, sized by Image_View; a
' double-click opens the file in its associated program. Printing runs through PrintDocument1: the
' setup and preview handlers adjust its page settings, and PrintDocument1_PrintPage is raised once
' per page, carrying the next grid row in PriCount and the page index in CurrentPage between
' calls. The search handlers format the stored step strings and fill the search combo boxes from
' the form's main lists.
Imports System.Data.OleDb
Imports System.IO

Partial Friend Class Frm_Rireki
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで必要です。 "

#End Region

    '  PrintDocument1_PrintPageイベント 
    '  （引数）
    Private CurrentPage As Integer
    ''' <summary>
    ''' PriCount is the grid row the next printed page starts from; together with CurrentPage (the
    ''' 0-based page index) it carries state from one PrintPage call to the next.
    ''' </summary>
    Private PriCount As Integer
    ''' <summary>
    ''' EndPage keeps PrintDialog1's MaximumPage, read when the preview opens.
    ''' </summary>
    Private EndPage As Integer

    ''' <summary>
    ''' Result is False when the file is missing, when loading throws, or when Syori is 1 and the
    ''' extension is not an image type; otherwise True. Syori = 1 only checks: it skips loading the
    ''' image and showing the missing-file or non-image indicators, but for an existing file the
    ''' link labels are still set.
    ''' </summary>
    Private Function PicView(ByRef SelectFile As String, ByRef Syori As Integer) As Boolean
        PicView = True
        Try
            If File.Exists(SelectFile) = True Then  'ファイルが存在する時の処理、ピクチャーへ読込、印刷可能をtrue
                lblLinkFile.Text = SelectFile   'ラベルに選択ファイルを持つ
                LinkLabel1.Text = Path.GetFileName(SelectFile)  'ファイル名をリンクラベルへ設定
                LinkLabel1.Enabled = True  'リンクラベルクリック可能
                Dim ext As String = Path.GetExtension(SelectFile)
                ext = ext.ToLower()
                ' The extension is lower-cased first, so "Photo.JPG" gives ".jpg" and loads as an
                ' image; any other extension only makes PicFileda visible.
                If ext = ".bmp" Or ext = ".ico" Or ext = ".jpg" Or ext = ".gif" Or ext = ".tif" Or ext = ".wmf" Or ext = ".png" Then
                    If Syori = 1 Then GoTo okJump
                    Dim pic_file As Image = Image.FromFile(SelectFile)
                    ' Image_View fits PictureBox1 to the image before the image is assigned to it.
                    Image_View(pic_file)	'画像サイズに合わせて表示
                    PictureBox1.Image = pic_file
                Else
                    If Syori = 1 Then
                        PicView = False
                        GoTo okJump
                    End If
                    PicFileda.Visible = True
                End If
            Else
                ' A missing file still shows its name, but the link is disabled and lblState2 is
                ' shown in place of a picture.
                PicView = False
                If Syori = 1 Then GoTo okJump
                LinkLabel1.Text = Path.GetFileName(SelectFile)
                LinkLabel1.Enabled = False  'リンクラベルクリック不可
                lblState2.Visible = True
            End If
        Catch ex As Exception
            ' Any exception, such as an unreadable image file, becomes a False result with no
            ' message.
            PicView = False
        End Try
okJump:
    End Function

    ''' <summary>
    ''' Resizes PictureBox1 to keep the image's aspect ratio within PicBoxWidth by PicBoxHeight;
    ''' StretchImage then fills that box. With a 400 x 400 box, an 800 x 600 image has ratios 2 and
    ''' 1.5, so the width is capped at 400 and the height is 600 * 400 / 800 = 300. A 300 x 200
    ''' image fits in both directions and keeps its own size.
    ''' </summary>
    Private Sub Image_View(ByRef pic_file As Image)
        ' Layout is suspended so the width and height changes are applied together.
        Me.SuspendLayout()
        With PictureBox1
            .SizeMode = PictureBoxSizeMode.StretchImage
            If pic_file.Width > PicBoxWidth Or pic_file.Height > PicBoxHeight Then
                If pic_file.Width / PicBoxWidth > pic_file.Height / PicBoxHeight Then
                    .Width = PicBoxWidth
                    .Height = pic_file.Height * (PicBoxWidth / pic_file.Width)
                Else
                    .Height = PicBoxHeight
                    .Width = pic_file.Width * (PicBoxHeight / pic_file.Height)
                End If
            Else
                .Width = pic_file.Width
                .Height = pic_file.Height
            End If
        End With
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The link label and both icon pictures share this handler. The path that PicView stored in
    ''' lblLinkFile is handed to the shell, which opens it with its associated program. A blank path
    ''' does nothing, and any failure is reported as E821.
    ''' </summary>
    Private Sub LinkLabel1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.DoubleClick, PicVideo.DoubleClick, PicFileda.DoubleClick
        Try
            If Trim(lblLinkFile.Text) <> vbNullString Then Process.Start(lblLinkFile.Text)
        Catch exc As Exception
            MessageBox.Show("ファイルを開けません。(E821)" & vbCrLf & "[" & exc.Message & "]", "データ表示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click
        '2013/09/10 Add Start
        PriMarg.Landscape = PrintDocument1.DefaultPageSettings.Landscape
        ' DefaultPageSettings margins are in hundredths of an inch; multiplying by 0.254 stores
        ' them in PriMarg in millimetres, so 100 becomes 25.4. The Cancel branch puts these saved
        ' values back.
        PriMarg.Left = CSng(0.254F * PrintDocument1.DefaultPageSettings.Margins.Left)
        PriMarg.Top = CSng(0.254F * PrintDocument1.DefaultPageSettings.Margins.Top)
        PriMarg.Bottom = CSng(0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom)
        PriMarg.Right = CSng(0.254F * PrintDocument1.DefaultPageSettings.Margins.Right)
        '2013/09/10 Add End
        Dim psDialog As New PageSetupDialog
        psDialog.Document = PrintDocument1
        psDialog.PageSettings.Landscape = PriMarg.Landscape
        ' The dialog margins are written as millimetres times ten, that is, in tenths of a
        ' millimetre, so 25.4 mm becomes 254.
        psDialog.PageSettings.Margins.Left = PriMarg.Left * 10
        psDialog.PageSettings.Margins.Top = PriMarg.Top * 10
        psDialog.PageSettings.Margins.Right = PriMarg.Right * 10
        psDialog.PageSettings.Margins.Bottom = PriMarg.Bottom * 10
        ' On OK the print preview opens straight away with the new settings.
        If psDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Console.WriteLine(psDialog.PageSettings.Margins)
            PrintPreviewToolStripMenuItem_Click(sender, e)
        Else
            '2013/09/10 Add Start
            PrintDocument1.DefaultPageSettings.Landscape = PriMarg.Landscape
            ' Cancel restores the orientation and margins saved at the top, dividing millimetres
            ' by 0.254 to get back hundredths of an inch (25.4 / 0.254 = 100).
            PrintDocument1.DefaultPageSettings.Margins.Left = CSng(PriMarg.Left / 0.254F)
            PrintDocument1.DefaultPageSettings.Margins.Top = CSng(PriMarg.Top / 0.254F)
            PrintDocument1.DefaultPageSettings.Margins.Bottom = CSng(PriMarg.Bottom / 0.254F)
            PrintDocument1.DefaultPageSettings.Margins.Right = CSng(PriMarg.Right / 0.254F)
            '2013/09/10 Add End
        End If
    End Sub

    ''' <summary>
    ''' Each call redraws the title, the page number and the column header, then prints grid rows
    ''' from PriCount until the next 6 mm row would reach the bottom of the print area. At that
    ''' point it stores the next row and asks for another page. Columns sit at fixed offsets of 0,
    ''' 12, 50, 90, 115, 140, 170 and 200 mm from the left margin.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        '2013/09/10 Add Start
        PriMarg.Left = CSng(0.254 * PrintDocument1.DefaultPageSettings.Margins.Left)
        ' Margins are re-read from DefaultPageSettings on every page and converted to millimetres,
        ' as in PrintSetupToolStripMenuItem_Click.
        PriMarg.Top = CSng(0.254 * PrintDocument1.DefaultPageSettings.Margins.Top)
        PriMarg.Bottom = CSng(0.254 * PrintDocument1.DefaultPageSettings.Margins.Bottom)
        PriMarg.Right = CSng(0.254 * PrintDocument1.DefaultPageSettings.Margins.Right)
        '2013/09/10 Add End

        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            '2013/09/10 Mod Start
            PriMarg.PaperHeight = CInt(0.254 * PrintDocument1.DefaultPageSettings.PaperSize.Height)
            ' Paper size is converted the same way; for landscape the two sides are swapped. For
            ' example, A4 at 827 x 1169 hundredths of an inch becomes 210 x 297 mm in portrait and
            ' 297 x 210 mm in landscape.
            PriMarg.PaperWidth = CInt(0.254 * PrintDocument1.DefaultPageSettings.PaperSize.Width)
            '2013/09/10 Mod End
        Else
            '2013/09/10 Mod Start
            PriMarg.PaperWidth = CInt(0.254 * PrintDocument1.DefaultPageSettings.PaperSize.Height)
            PriMarg.PaperHeight = CInt(0.254 * PrintDocument1.DefaultPageSettings.PaperSize.Width)
            '2013/09/10 Mod End
        End If
        Dim HeightFrt As Integer = 6    '項目行の位置（上マージン.6㎜下）
        ' HeightFrt2 is the top of the header row, 6 mm below the top margin where the title is
        ' drawn. Assigning to Integer rounds, so 25.4 + 6 gives 31.
        Dim HeightFrt2 As Integer = PriMarg.Top + 6  '項目行のYTOP
        Dim LineH As Integer = CInt((PriMarg.PaperHeight - HeightFrt2 - PriMarg.Bottom) / 10) '明細行高さ
        ' The detail area height is rounded to whole 10 mm steps. For A4 portrait with 25.4 mm
        ' margins, (297 - 31 - 25.4) / 10 = 24.06, which gives 240 mm, so PrintYbtm is 31 + 240 =
        ' 271.
        Dim PrintHeight As Integer = CInt(((PriMarg.PaperHeight - HeightFrt2 - PriMarg.Bottom) / 10)) * 10   '明細行表示領域高さ
        Dim LineW As Integer = CInt((PriMarg.PaperWidth - PriMarg.Left - PriMarg.Right) / 50)
        Dim PrintWidth As Integer = CInt(((PriMarg.PaperWidth - PriMarg.Left - PriMarg.Right) / 50)) * 50   '表示領域幅
        Dim PrintYbtm As Integer = HeightFrt2 + PrintHeight
        Dim g As Graphics
        g = e.Graphics
        Dim myPen1 As New Pen(Color.Blue, 0.8)
        Dim myPen3 As New Pen(Color.Red, 0.3)
        Dim myPen4 As New Pen(Color.Green, 0.5)
        Dim myPen2 As New Pen(Color.Blue, 2)
        Dim pt1 As New PointF(0, 100)
        Dim pt2 As New PointF(210, 100)
        Dim lgBrush As New System.Drawing.Drawing2D.LinearGradientBrush(pt1, pt2, _
        Color.Red, Color.Wheat)
        Dim hBrush As New System.Drawing.Drawing2D.HatchBrush(Drawing2D.HatchStyle.Cross, Color.Green)
        Dim f1 As New Font("ＭＳ 明朝", 14, FontStyle.Bold)
        Dim f2 As New Font("ＭＳ Ｐゴシック", 10)
        Dim lFlg As Integer = 1
        Dim DtsPrnt As String = Nothing
        '改行設定
        Dim sfText As New StringFormat
        Dim sfHeader As New StringFormat
        sfText.FormatFlags = sfText.FormatFlags Or StringFormatFlags.NoWrap
        '全行印刷対応(半角数字23文字、全角数字12文字)
        PrintWidth = 230
        ' From here every drawing coordinate and size is in millimetres.
        g.PageUnit = GraphicsUnit.Millimeter
        ' Grid row 0 holds the header, so the first page starts at row 1; later pages use the
        ' PriCount left by the previous call.
        If CurrentPage = 0 Then PriCount = 1
        '項目name(左上XY、幅、高さ)
        Dim rectF_No As RectangleF = New RectangleF(PriMarg.Left, HeightFrt2 + lFlg, 12, 0.254 * f2.Height)             'No
        Dim rectF_Item As RectangleF = New RectangleF(PriMarg.Left + 12, HeightFrt2 + lFlg, 48, 0.254 * f2.Height)       '項目
        Dim rectF_ItemS As RectangleF = New RectangleF(PriMarg.Left + 50, HeightFrt2 + lFlg, 38, 0.254 * f2.Height)      '項目
        Dim rectF_4 As RectangleF = New RectangleF(PriMarg.Left + 90, HeightFrt2 + lFlg, 23, 0.254 * f2.Height)         '状態
        Dim rectF_5 As RectangleF = New RectangleF(PriMarg.Left + 115, HeightFrt2 + lFlg, 23, 0.254 * f2.Height)        '履歴
        Dim rectF_6 As RectangleF = New RectangleF(PriMarg.Left + 140, HeightFrt2 + lFlg, 28, 0.254 * f2.Height)
        Dim rectF_7 As RectangleF = New RectangleF(PriMarg.Left + 170, HeightFrt2 + lFlg, 28, 0.254 * f2.Height)
        Dim rectF_8 As RectangleF = New RectangleF(PriMarg.Left + 200, HeightFrt2 + lFlg, 28, 0.254 * f2.Height)     '和暦
        ' The page number is 1-based ("P.1" when CurrentPage is 0) and is drawn right-aligned in
        ' the last column, 6 mm above the header row.
        DtsPrnt = "P." & CurrentPage + 1    'ページカウント*
        rectF_8.Y = HeightFrt2 + lFlg - 6 '年月タイトル
        sfText.Alignment = StringAlignment.Far
        e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_8, sfText)
        rectF_8.Y = HeightFrt2 + lFlg
        sfText.Alignment = StringAlignment.Center
        sfHeader.Alignment = StringAlignment.Near
        e.Graphics.DrawString(Me.Text & "一覧", f1, Brushes.Blue, PriMarg.Left, PriMarg.Top)    ' Add 2013/10/12
        Dim front As Integer = 1
        Dim YY As Integer
        With Me.MSHFlexGrid1
            e.Graphics.DrawString("NO", f2, Brushes.Black, rectF_No, sfText)  'No 
            ' Header texts come from grid row 0, column 3, and from the form's labels, one per
            ' column box.
            DtsPrnt = Trim(.TextMatrix(0, 3))
            e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_Item, sfText)  'Item
            DtsPrnt = Me.Label2.Text
            e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_ItemS, sfText)  'Item
            DtsPrnt = Me.Label3.Text
            e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_4, sfText)  'S
            DtsPrnt = Me.Label7.Text
            e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_5, sfText)  'B
            DtsPrnt = Me.Label10.Text
            e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_6, sfText)  'K
            DtsPrnt = Me.Label11.Text
            e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_7, sfText)  'S
            DtsPrnt = Me.Label12.Text
            e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_8, sfText)  '和暦

            ' A blue line closes the header row at HeightFrt2 + 6, and green separators mark the
            ' column borders inside it.
            e.Graphics.DrawLine(myPen1, PriMarg.Left, HeightFrt2 + 6, PrintWidth + PriMarg.Left, HeightFrt2 + 6) '項目論理
            e.Graphics.DrawLine(myPen4, 12 + PriMarg.Left, HeightFrt2, 12 + PriMarg.Left, HeightFrt2 + 6)            '項目縦線
            '項目縦線
            e.Graphics.DrawLine(myPen4, 50 + PriMarg.Left, HeightFrt2, 50 + PriMarg.Left, HeightFrt2 + 6)
            e.Graphics.DrawLine(myPen4, 90 + PriMarg.Left, HeightFrt2, 90 + PriMarg.Left, HeightFrt2 + 6)
            e.Graphics.DrawLine(myPen4, 115 + PriMarg.Left, HeightFrt2, 115 + PriMarg.Left, HeightFrt2 + 6)
            e.Graphics.DrawLine(myPen4, 140 + PriMarg.Left, HeightFrt2, 140 + PriMarg.Left, HeightFrt2 + 6)
            e.Graphics.DrawLine(myPen4, 170 + PriMarg.Left, HeightFrt2, 170 + PriMarg.Left, HeightFrt2 + 6)
            e.Graphics.DrawLine(myPen4, 200 + PriMarg.Left, HeightFrt2, 200 + PriMarg.Left, HeightFrt2 + 6)
            ' A grid with only its header row prints no details. The four combo texts are saved
            ' before the loop because the loop uses those combos as code-to-name lookups and
            ' changes their selection; they are restored afterwards.
            If .Rows > 1 Then
                '明細情報の印字
                Dim n_S1 As String = ComboS1.Text
                Dim n_KBN As String = ComboB1.Text
                Dim m_ShubetuKBN As String = ComboK1.Text
                Dim S_KBN As String = ComboBS.Text
                For YY = PriCount To .Rows - 1
                    ' Stops before a row whose bottom would reach PrintYbtm. With HeightFrt2 at 31
                    ' and PrintYbtm at 271, the test succeeds once front + 1 reaches 40, so 38
                    ' data rows fit on that A4 page. PriCount then keeps the first unprinted row
                    ' for the next call.
                    If CInt(((front + 1) * 6) + HeightFrt2) >= PrintYbtm Then
                        PriCount = YY
                        Exit For
                    End If
                    ' front counts the 6 mm rows used, with the header as row 1, so each data row
                    ' is drawn (front - 1) * 6 mm below HeightFrt2.
                    front = front + 1
                    DtsPrnt = .TextMatrix(YY, 1)    'No.
                    rectF_No.Y = CSng(((front - 1) * 6) + HeightFrt2 + lFlg)
                    e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_No, sfText)
                    DtsPrnt = .TextMatrix(YY, 3)    'Item
                    rectF_Item.Y = CSng(((front - 1) * 6) + HeightFrt2 + lFlg)
                    e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_Item, sfHeader)
                    '履歴"はbit型"
                    Me.ComboBC.Text = .TextMatrix(YY, 7)
                    DtsPrnt = Me.ComboBS.Text
                    rectF_ItemS.Y = CSng(((front - 1) * 6) + HeightFrt2 + lFlg)
                    e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_ItemS, sfHeader)   '履歴
                    DtsPrnt = .TextMatrix(YY, 2)    '項目名
                    rectF_4.Y = CSng(((front - 1) * 6) + HeightFrt2 + lFlg)
                    e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_4, sfText)  '項目s
                    DtsPrnt = .TextMatrix(YY, 8)    'S
                    rectF_5.Y = CSng(((front - 1) * 6) + HeightFrt2 + lFlg)
                    e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_5, sfText)  's
                    ' Columns 4, 5 and 6 use the same lookup. The code sets ComboSC1, ComboB01 or
                    ' ComboK01, and that index is copied to the name combo whose text is printed.
                    ' This relies on each code list and its name list being in the same order.
                    Me.ComboSC1.Text = .TextMatrix(YY, 4)
                    Me.ComboS1.SelectedIndex = Me.ComboSC1.SelectedIndex
                    DtsPrnt = Me.ComboS1.Text
                    rectF_6.Y = CSng(((front - 1) * 6) + HeightFrt2 + lFlg)
                    e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_6, sfText)  's
                    Me.ComboB01.Text = .TextMatrix(YY, 5)
                    Me.ComboB1.SelectedIndex = Me.ComboB01.SelectedIndex
                    DtsPrnt = Me.ComboB1.Text
                    rectF_7.Y = CSng(((front - 1) * 6) + HeightFrt2 + lFlg)
                    e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_7, sfText)  'B
                    Me.ComboK01.Text = .TextMatrix(YY, 6)
                    Me.ComboK1.SelectedIndex = Me.ComboK01.SelectedIndex
                    DtsPrnt = Me.ComboK1.Text
                    rectF_8.Y = CSng(((front - 1) * 6) + HeightFrt2 + lFlg)
                    e.Graphics.DrawString(DtsPrnt, f2, Brushes.Black, rectF_8, sfText)  'K

                    ' A red line closes each row, and green separators repeat the column borders
                    ' for that row.
                    e.Graphics.DrawLine(myPen3, PriMarg.Left, CSng((front * 6) + HeightFrt2), PrintWidth + PriMarg.Left, CSng((front * 6) + HeightFrt2)) '明細論理
                    e.Graphics.DrawLine(myPen4, 12 + PriMarg.Left, CSng(((front - 1) * 6) + HeightFrt2), 12 + PriMarg.Left, CSng((front * 6) + HeightFrt2))  '明細縦線
                    '明細縦線
                    e.Graphics.DrawLine(myPen4, 50 + PriMarg.Left, CSng(((front - 1) * 6) + HeightFrt2), 50 + PriMarg.Left, CSng((front * 6) + HeightFrt2))    ' 種別
                    e.Graphics.DrawLine(myPen4, 90 + PriMarg.Left, CSng(((front - 1) * 6) + HeightFrt2), 90 + PriMarg.Left, CSng((front * 6) + HeightFrt2))      ' s
                    e.Graphics.DrawLine(myPen4, 115 + PriMarg.Left, CSng(((front - 1) * 6) + HeightFrt2), 115 + PriMarg.Left, CSng((front * 6) + HeightFrt2))      ' B
                    e.Graphics.DrawLine(myPen4, 140 + PriMarg.Left, CSng(((front - 1) * 6) + HeightFrt2), 140 + PriMarg.Left, CSng((front * 6) + HeightFrt2))      ' S
                    e.Graphics.DrawLine(myPen4, 170 + PriMarg.Left, CSng(((front - 1) * 6) + HeightFrt2), 170 + PriMarg.Left, CSng((front * 6) + HeightFrt2))      ' B
                    e.Graphics.DrawLine(myPen4, 200 + PriMarg.Left, CSng(((front - 1) * 6) + HeightFrt2), 200 + PriMarg.Left, CSng((front * 6) + HeightFrt2))      ' K
                Next
                ' Restores the combo texts saved before the loop, so printing leaves the on-screen
                ' selections as they were.
                Me.ComboS1.Text = n_S1
                Me.ComboB1.Text = n_KBN
                Me.ComboK1.Text = m_ShubetuKBN
                Me.ComboBS.Text = S_KBN
            End If
            '終了判定処理
            If .Rows <= 1 Or YY > .Rows - 1 Then
                e.HasMorePages = False
                CurrentPage = 0
            Else
                e.HasMorePages = True
                CurrentPage = CurrentPage + 1
            End If
        End With
        ' The outer frame runs from the header top down to the last row drawn, front * 6 mm high.
        e.Graphics.DrawRectangle(myPen1, PriMarg.Left, HeightFrt2, PrintWidth, front * 6)
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Dim pWidth As Integer
        Dim pHeight As Integer
        Call ActivateMdiChild(Me.ActiveMdiChild)
        ' Setting CurrentPage to 0 makes PrintPage start from grid row 1.
        CurrentPage = 0
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
        EndPage = PrintDialog1.PrinterSettings.MaximumPage
        '表示倍率
        PrintPreviewDialog1.PrintPreviewControl.Zoom = 0.75
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            pWidth = PrintDocument1.DefaultPageSettings.PaperSize.Width
            pHeight = PrintDocument1.DefaultPageSettings.PaperSize.Height
            ' The paper size in hundredths of an inch is used directly as a pixel size, capped at
            ' the MDIFEL form's size minus 20, then scaled. For A4 portrait (827 x 1169) on a 1024
            ' x 768 MDIFEL, the height is capped to 748, which gives a 645 x 598 dialog.
            If pWidth >= My.Forms.MDIFEL.Width - 20 Then pWidth = My.Forms.MDIFEL.Width - 20
            If pHeight >= My.Forms.MDIFEL.Height - 20 Then pHeight = My.Forms.MDIFEL.Height - 20
            PrintPreviewDialog1.Size = New Size(pWidth * 0.78, pHeight * 0.8)
        Else
            ' Landscape swaps the two paper sides before the same capping, with slightly different
            ' scale factors.
            pHeight = PrintDocument1.DefaultPageSettings.PaperSize.Width
            pWidth = PrintDocument1.DefaultPageSettings.PaperSize.Height
            If pWidth >= My.Forms.MDIFEL.Width - 20 Then pWidth = My.Forms.MDIFEL.Width - 20
            If pHeight >= My.Forms.MDIFEL.Height - 20 Then pHeight = My.Forms.MDIFEL.Height - 20
            PrintPreviewDialog1.Size = New Size(pWidth * 0.75, pHeight * 0.82)
        End If
        PrintPreviewDialog1.PrintPreviewControl.AutoZoom = True
        PrintPreviewDialog1.PrintPreviewControl.AutoSize = True
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        ' CurrentPage is not reset here; this relies on the previous run having reached its last
        ' page, where PrintPage sets it back to 0.
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A preview leaves its own controller on the document (Mono), which would print to
            ' the preview again instead of the printer.
            PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub SyubetuBtn_Click(sender As Object, e As EventArgs) Handles SyubetuBtn.Click
        ' Frm_Break is shown modally with this form as owner, and ComboBreak_Read runs only after
        ' it closes, so the lists are reloaded after the dialog is dismissed.
        Frm_Break.ShowDialog(Me)
        Call ComboBreak_Read()
    End Sub

    Private Sub ComboBC_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBC.SelectedIndexChanged
        ' ComboBC and ComboBS pair codes with names by position and are kept on the same index.
        ' Each handler sets the other's index, and the other handler then assigns the same value
        ' back, which changes nothing, so the pair does not loop.
        If sender.Equals(ComboBC) Then ComboBS.SelectedIndex = ComboBC.SelectedIndex
    End Sub

    Private Sub ComboBS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBS.SelectedIndexChanged
        If sender.Equals(ComboBS) Then ComboBC.SelectedIndex = ComboBS.SelectedIndex
    End Sub

    Private Sub SearchButton_Click(sender As Object, e As EventArgs) Handles SearchButton.Click
        ' Centres UpdFrame on the form, then shows myStep1 to myStep3 on the three check boxes
        ' with their characters spread out.
        UpdFrame.Left = Me.Width / 2 - UpdFrame.Width / 2
        UpdFrame.Top = Me.Height / 2 - UpdFrame.Height / 2
        ' Spacing depends on length: 2 characters get two spaces between them ("AB" becomes "A
        ' B"), and 3 or 4 characters get one space each ("ABC" becomes "A B C"). Lengths 1, 5 and
        ' 6 are shown unchanged. An empty string (case -1) or a longer one matches no case and
        ' leaves the check box text as it was.
        Select Case Len(myStep1) - 1
            Case 1
                CheckS2.Text = myStep1(0) & Space(2) & myStep1(1)
            Case 2
                CheckS2.Text = myStep1(0) & Space(1) & myStep1(1) & Space(1) & myStep1(2)
            Case 3
                CheckS2.Text = myStep1(0) & Space(1) & myStep1(1) & Space(1) & myStep1(2) & Space(1) & myStep1(3)
            Case 0, 4, 5
                CheckS2.Text = myStep1
        End Select
        ' Same spacing rules for myStep2 on CheckB2, and below for myStep3 on CheckK2.
        Select Case Len(myStep2) - 1
            Case 1
                CheckB2.Text = myStep2(0) & Space(2) & myStep2(1)
            Case 2
                CheckB2.Text = myStep2(0) & Space(1) & myStep2(1) & Space(1) & myStep2(2)
            Case 3
                CheckB2.Text = myStep2(0) & Space(1) & myStep2(1) & Space(1) & myStep2(2) & Space(1) & myStep2(3)
            Case 0, 4, 5
                CheckB2.Text = myStep2
        End Select
        Select Case Len(myStep3) - 1
            Case 1
                CheckK2.Text = myStep3(0) & Space(2) & myStep3(1)
            Case 2
                CheckK2.Text = myStep3(0) & Space(1) & myStep3(1) & Space(1) & myStep3(2)
            Case 3
                CheckK2.Text = myStep3(0) & Space(1) & myStep3(1) & Space(1) & myStep3(2) & Space(1) & myStep3(3)
            Case 0, 4, 5
                CheckK2.Text = myStep3
        End Select
        ' The button is disabled and the frame is brought to the front and shown, with focus on
        ' ComboS2.
        SearchButton.Enabled = False
        UpdFrame.BringToFront()
        UpdFrame.Visible = True
        ComboS2.Focus()
    End Sub

    '検索データの読込
    Private Sub Combo_ReadS()
        '「種別のデータ」読込
        ComboS2_Read()

        '「分類のデータ」読込
        ComboB02_Read()
        ' The classification detail combo is filled only when ComboB02 has entries; unlike the
        ' item section below, nothing is disabled when it is empty.
        If ComboB02.Items.Count > 0 Then
            ComboB2_Read()
        End If

        '「項目のデータ」読込
        ComboK02_Read()
        ' With no item entries, the item check box and group are disabled instead of being filled.
        If ComboK02.Items.Count > 0 Then
            ComboK2_Read()
        Else
            CheckK2.Enabled = False
            GroupK2.Enabled = False
        End If

        ComboSSS_Read()
    End Sub

    '「検索(登録)種別のデータ」読込
    Private Sub ComboS2_Read()
        Dim n_S2 As Integer
        ' Copies ComboS1 and ComboSC1 into the search pair index by index, so name i in ComboS2
        ' and code i in ComboSC2 stay aligned. ComboSC1 needs at least as many items as ComboS1.
        ComboS2.Items.Clear()
        ComboSC2.Items.Clear()
        If ComboS1.Items.Count > 0 Then
            For n_S2 = 0 To ComboS1.Items.Count - 1
                ComboS2.Items.Add(ComboS1.Items(n_S2))
                ComboSC2.Items.Add(ComboSC1.Items(n_S2))
            Next
            ' The first entry is preselected; an empty source list disables the search controls
            ' for this list, and SearchB with them.
            ComboS2.SelectedIndex = 0
            CheckS2.Enabled = True
            ComboS2.Enabled = True
            ComboSC2.Enabled = True
            SearchB.Enabled = True
        Else
            CheckS2.Enabled = False
            ComboS2.Enabled = False
            ComboSC2.Enabled = False
            SearchB.Enabled = False
        End If
    End Sub
End Class
