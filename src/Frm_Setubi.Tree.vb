' Prints the rows of MSHFlexGrid1 as a paged table measured in millimetres, and builds TreeView1
' as a three-level hierarchy of facility, equipment and device from the OLE DB connection in
' SetubiModule.oConn. The preview and print menu handlers prepare PrintDocument1, which then calls
' PrintPage once per page. Between calls, PriCount holds the next grid row to print and
' CurrentPage holds the page index. Set_TreeMain reads the selected facilities, then calls
' WsrsRec_set and WkrsRec_set for each facility's equipment and device links. Nodes are keyed by
' names joined with backslashes, so later Find calls can locate each parent. The query helpers
' show a message box on failure instead of throwing.
Option Strict Off
Option Explicit On
Partial Friend Class Frm_Setubi
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
#End Region

    ''' <summary>
    ''' The print system calls this repeatedly while HasMorePages is True. Each call draws the
    ''' header lines and then a table of grid rows, starting at PriCount, until the page height runs
    ''' out. It also draws an image or memo box to the right, a page number and, when DataMode is 0,
    ''' a numbered list of ComboN2 items below the table.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim fnt As New System.Drawing.Font("ＭＳ 明朝", 12, FontStyle.Bold)
        Dim fnt2 As New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
        Dim fnt3 As New System.Drawing.Font("ＭＳ Ｐゴシック", 10, FontStyle.Bold)
        Dim rc As System.Drawing.RectangleF
        Dim rc2 As System.Drawing.RectangleF
        Dim rc3 As System.Drawing.RectangleF
        Dim rc4 As System.Drawing.RectangleF
        Dim rc5 As System.Drawing.RectangleF
        Dim formt As New StringFormat
        Dim formt2 As New StringFormat
        Dim formt3 As New StringFormat
        Dim prntStr As String
        Dim HR1 As Integer
        Dim VR1 As Integer
        Dim VR2 As Integer
        Dim VBottom As Integer
        Dim Vend As Integer
        Dim VPaperHigh As Integer
        Dim VPaperWidth As Integer
        Dim CellH As Integer
        Dim CellW As Integer
        Dim cellNum As Integer
        Dim cellRow As Integer
        Dim PaperNum As Integer
        Dim cellX As Integer
        Dim cellY As Integer
        Dim Xpos As Integer
        Dim Ypos As Integer
        Dim DX As Integer
        Dim h As String
        Dim i As Integer
        Dim n As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim WAmari As Integer
        Dim Wimage As Integer
        Dim Himage As Integer
        Dim PrintPen As System.Drawing.Pen
        Dim PrintPen1 As System.Drawing.Pen
        Dim PrintPen2 As System.Drawing.Pen
        Dim PrintPen3 As System.Drawing.Pen
        Dim PrintPen4 As System.Drawing.Pen
        Dim rec As System.Drawing.RectangleF
        Dim rect2 As System.Drawing.RectangleF
        Dim rectLG As System.Drawing.Drawing2D.LinearGradientBrush
        Dim rectHT As System.Drawing.Drawing2D.HatchBrush
        Dim FGridMSH As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

        ' Margins are in hundredths of an inch, and multiplying by 0.254 converts them to the
        ' millimetres used by the Millimeter page unit. For example, a margin of 100 becomes 25.4,
        ' which CInt rounds to 25.
        PriMarg.Left = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Left)
        PriMarg.Top = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Top)
        PriMarg.Bottom = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom)
        PriMarg.Right = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Right)

        ' PaperSize is reported unrotated, so in landscape its width and height are swapped here.
        ' For example, A4 at 827 x 1169 hundredths of an inch becomes 210 x 297 mm.
        If e.PageSettings.Landscape = False Then

            ' ﾍﾟｰｼﾞ設定の向きが、「縦」の場合
            PriMarg.PaperHeight = CInt(0.254 * e.PageSettings.PaperSize.Height)
            PriMarg.PaperWidth = CInt(0.254 * e.PageSettings.PaperSize.Width)

        Else

            ' ﾍﾟｰｼﾞ設定の向きが、「横」(90度方向回転)の場合
            PriMarg.PaperWidth = CInt(0.254 * e.PageSettings.PaperSize.Height)
            PriMarg.PaperHeight = CInt(0.254 * e.PageSettings.PaperSize.Width)

        End If


        ' Example for A4 portrait with 1-inch margins: Top 25 gives VR1 = 31, cellH = CInt((297 -
        ' 31 - 25) / 10) = 24, VBottom = 240 and Vend = 271 mm. Vend is fixed here from the first
        ' header position, and the row loop keeps checking it even after VR1 moves down for the
        ' title lines.
        VR1 = PriMarg.Top + 6             'ヘッダーによる空き数
        cellH = CInt((PriMarg.PaperHeight - VR1 - PriMarg.Bottom) / 10)           'セルの高さ
        VBottom = cellH * 10        'セル１頁目枚数
        cellW = CInt((PriMarg.PaperWidth - PriMarg.Left - PriMarg.Right) / 50)    'セルの幅
        HR1 = cellW * 50            'セル幅
        Vend = VR1 + VBottom          'セル終位置
        e.Graphics.PageUnit = GraphicsUnit.Millimeter  'ミリメートル単位

        rectLG = New System.Drawing.Drawing2D.LinearGradientBrush(New PointF(0, 100), New PointF(210, 100), Color.Red, Color.Wheat)
        rectHT = New System.Drawing.Drawing2D.HatchBrush(Drawing2D.HatchStyle.Cross, Color.Green)
        fnt = New System.Drawing.Font("ＭＳ 明朝", 12, FontStyle.Bold)
        fnt2 = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
        fnt3 = New System.Drawing.Font("ＭＳ Ｐゴシック", 10, FontStyle.Bold)
        ' DX places text 2 mm below each row's top line. cellNum is the row height in mm, used
        ' both for the table rows and for the list boxes drawn below the table.
        DX = 2  'セルミリメートル開始位置補正
        cellNum = 7  'セル内設定値
        prntStr = vbNullString
        PrintPen4 = New Pen(Color.Green, 0.3)
        formt = New StringFormat
        formt2 = New StringFormat
        formt3 = New StringFormat
        formt.FormatFlags = formt.FormatFlags Or StringFormatFlags.NoWrap
        formt2.FormatFlags = formt2.FormatFlags Or StringFormatFlags.NoWrap
        formt3.FormatFlags = formt3.FormatFlags Or StringFormatFlags.NoWrap
        formt.Alignment = StringAlignment.Center '真ん中合わせ
        formt2.Alignment = StringAlignment.Far '右寄せ
        formt3.Alignment = StringAlignment.Near '寄せ
        '幅　140
        HR1 = 140
        'ミリメートル単位で印刷する
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        ' PriCount is the first grid row to print on this page. Only the first page resets it to
        ' 1, which skips grid row 0 because that row supplies the headings. Later pages keep the
        ' value saved when the previous page ran out of room.
        If CurrentPage = 0 Then
            PriCount = 1
        End If
        '表タイトル
        prntStr = Label0.Text & " : " & ComboS.Text
        e.Graphics.DrawString(prntStr, fnt, Brushes.Blue, PriMarg.Left, PriMarg.Top)
        prntStr = Label1.Text & " : " & ComboN1.Text
        e.Graphics.DrawString(prntStr, fnt, Brushes.Blue, PriMarg.Left, VR1)
        ' Each title line moves VR1 down 6 mm, and the table starts at the final VR1, so DataMode
        ' 1 pushes the table down one more line.
        VR1 = VR1 + 6

        If DataMode = 1 Then
            prntStr = Label2.Text & " : " & ComboN2.Text
            e.Graphics.DrawString(prntStr, fnt, Brushes.Blue, PriMarg.Left, VR1)
            VR1 = VR1 + 6
        End If

        ' Column boxes are laid out as follows: the number column is 12 mm wide, TextMatrix column
        ' 4 starts at +12 (55 mm), column 5 at +67 (55 mm) and column 6 at +122 (17 mm). The box
        ' height is the font height scaled by 0.254. Per row, only Y changes, plus X and Width for
        ' rc3.
        rc = New System.Drawing.RectangleF(PriMarg.Left, VR1 + DX, 12, 0.254 * fnt2.Height)
        rc2 = New System.Drawing.RectangleF(PriMarg.Left + 12, VR1 + DX, 55, 0.254 * fnt2.Height)
        rc3 = New System.Drawing.RectangleF(PriMarg.Left + 67, VR1 + DX, 55, 0.254 * fnt2.Height)
        rc4 = New System.Drawing.RectangleF(PriMarg.Left + 122, VR1 + DX, 17, 0.254 * fnt2.Height)

        PrintPen = New Pen(Color.Blue, 0.8)
        PrintPen1 = New Pen(Color.Red, 0.3)
        PrintPen2 = New Pen(Color.Green, 0.5)
        PrintPen3 = New Pen(Color.Green, 2)
        rec = New Rectangle(PriMarg.Left, VR1, HR1, (cellNum * 10))
        rect2 = New Rectangle(PriMarg.Left, VR1, HR1, (cellNum * 10))
        '*****表タイトル
        i = 1
        FGridMSH = MSHFlexGrid1

        ' The heading row uses the grid's row 0 texts from columns 4 and 5.
        e.Graphics.DrawString("NO", fnt2, Brushes.Black, rc, formt)
        prntStr = FGridMSH.get_TextMatrix(0, 4)
        e.Graphics.DrawString(prntStr, fnt2, Brushes.Black, rc2)
        prntStr = FGridMSH.get_TextMatrix(0, 5)
        e.Graphics.DrawString(prntStr, fnt2, Brushes.Black, rc3, formt)

        e.Graphics.DrawLine(PrintPen, PriMarg.Left, VR1 + cellNum, HR1 + PriMarg.Left, VR1 + cellNum) 'タイトルの下に線を描く
        e.Graphics.DrawLine(PrintPen2, 12 + PriMarg.Left, VR1, 12 + PriMarg.Left, VR1 + cellNum)
        e.Graphics.DrawLine(PrintPen2, 67 + PriMarg.Left, VR1, 67 + PriMarg.Left, VR1 + cellNum)
        ' If the grid holds only its heading row, no data rows are drawn and the frame encloses
        ' just the heading.
        If FGridMSH.Rows > 1 Then
            For j = PriCount To FGridMSH.Rows - 1
                ' The loop stops before a row whose bottom edge would reach Vend. Example with VR1
                ' = 37, cellNum = 7 and Vend = 271: at i = 32, 33*7 + 37 = 268 is below the limit,
                ' so the row is drawn. At i = 33, 34*7 + 37 = 275 reaches it, so j is saved in
                ' PriCount as the next page's first row.
                If (i + 1) * cellNum + VR1 >= Vend Then
                    PriCount = j
                    Exit For
                End If

                i = i + 1      'サイズ単位にレコード印刷
                ' The number column prints the grid row index j itself, so the numbering continues
                ' across pages.
                prntStr = j
                rc.Y = (i - 1) * cellNum + VR1 + DX
                e.Graphics.DrawString(prntStr, fnt2, Brushes.Black, rc, formt)
                ' Setting Row moves the grid's current row, so CellForeColor reads that row's cell
                ' in the current column. Rows shown in white there are printed in bold.
                FGridMSH.Row = j
                If FGridMSH.CellForeColor = Color.White Then        ''''ｸﾞﾘｯﾄﾞ色
                    prntStr = FGridMSH.get_TextMatrix(j, 4)
                    rc2.Y = (i - 1) * cellNum + VR1 + DX
                    e.Graphics.DrawString(prntStr, fnt3, Brushes.Black, rc2)
                Else
                    prntStr = FGridMSH.get_TextMatrix(j, 4)
                    rc2.Y = (i - 1) * cellNum + VR1 + DX
                    e.Graphics.DrawString(prntStr, fnt2, Brushes.Black, rc2)
                End If
                ' When column 6 has non-blank text, column 5 is right-aligned in its 55 mm box and
                ' column 6 follows in the 17 mm box. Otherwise, column 5 gets a wider 67 mm box
                ' starting 3 mm further right, left-aligned, and column 6 is not drawn. Both
                ' branches set rc3's X and Width, so each row starts from known values.
                If Len(Trim(FGridMSH.get_TextMatrix(j, 6))) > 0 Then
                    rc3.Width = 55
                    rc3.X = PriMarg.Left + 67
                    rc3.Y = (i - 1) * cellNum + VR1 + DX
                    prntStr = FGridMSH.get_TextMatrix(j, 5)
                    e.Graphics.DrawString(prntStr, fnt2, Brushes.Black, rc3, formt2)
                    prntStr = FGridMSH.get_TextMatrix(j, 6)
                    rc4.Y = (i - 1) * cellNum + VR1 + DX
                    e.Graphics.DrawString(prntStr, fnt2, Brushes.Black, rc4, formt3)
                Else
                    rc3.Width = 67
                    rc3.X = PriMarg.Left + 70
                    rc3.Y = (i - 1) * cellNum + VR1 + DX
                    prntStr = FGridMSH.get_TextMatrix(j, 5)
                    e.Graphics.DrawString(prntStr, fnt2, Brushes.Black, rc3)
                End If

                ' Draws a red separator under each row, plus green vertical lines after the number
                ' column and after column 4 across that row's band.
                e.Graphics.DrawLine(PrintPen1, PriMarg.Left, i * cellNum + VR1, HR1 + PriMarg.Left, i * cellNum + VR1)      'セルとセルの間に線を描く
                e.Graphics.DrawLine(PrintPen2, 12 + PriMarg.Left, (i - 1) * cellNum + VR1, 12 + PriMarg.Left, i * cellNum + VR1)
                e.Graphics.DrawLine(PrintPen2, 67 + PriMarg.Left, (i - 1) * cellNum + VR1, 67 + PriMarg.Left, i * cellNum + VR1)

            Next
        End If
        FGridMSH = Nothing

        ' The frame height i*cellNum covers the heading and every row drawn on this page.
        e.Graphics.DrawRectangle(PrintPen, PriMarg.Left, VR1, HR1, i * cellNum)   '最後に、内回りの枠線を描く
        ' The picture box size is scaled by the same 0.254 factor. The right-hand box is 4 mm
        ' larger than the image so it can be inset by 2 mm on each side.
        Wimage = CInt(PictureBox1.Width * 0.254)
        Himage = CInt(PictureBox1.Height * 0.254)

        rc5 = New System.Drawing.RectangleF(HR1 + PriMarg.Left + 10, PriMarg.Top + cellNum, Wimage + 4, 0.254 * fnt2.Height)

        '表タイトル
        If CurrentPage = 0 Then
            If IsNothing(PictureBox1.Image) = False Then
                e.Graphics.DrawRectangle(PrintPen4, HR1 + PriMarg.Left + 10, VR1, Wimage + 4, Himage + 4)
                e.Graphics.DrawImage(PictureBox1.Image, HR1 + PriMarg.Left + 12, VR1 + 2, Wimage, Himage)
            End If
        Else
            rc2.X = HR1 + PriMarg.Left + 12
            rc2.Y = VR1 + DX
            e.Graphics.DrawString(" メ モ ", fnt3, Brushes.Black, rc2)
            e.Graphics.DrawLine(PrintPen1, HR1 + PriMarg.Left + 12, VR1 + 7, HR1 + PriMarg.Left + 24, VR1 + 7)
            e.Graphics.DrawRectangle(PrintPen4, HR1 + PriMarg.Left + 10, VR1, Wimage + 4, Himage + 4)
        End If

        ' The page number is right-aligned in rc5, which spans the right-hand box's width at
        ' cellNum below the top margin.
        prntStr = "P." & (CurrentPage + 1)
        formt.Alignment = StringAlignment.Far '右寄せ
        e.Graphics.DrawString(prntStr, fnt2, Brushes.Black, rc5, formt)

        'next page exist?
        If (j > (MSHFlexGrid1.Rows - 1)) Or (MSHFlexGrid1.Rows <= 1) Then
            e.HasMorePages = False 'false if you don't
            CurrentPage = 0
        Else
            e.HasMorePages = True 'it will CALL Print EVENT again IF you add this line
            CurrentPage = CurrentPage + 1
        End If

        ' This list is drawn after HasMorePages is decided, so it appears on every page when
        ' DataMode is 0, starting one row below the table frame.
        If DataMode = 0 Then
            prntStr = basWinAPI.myStep3 & "一覧"
            e.Graphics.DrawString(prntStr, fnt, Brushes.Blue, PriMarg.Left, (i + 1) * cellNum + VR1 + 4)
            WAmari = 0  '一列5こ分の變数初期化
            Xpos = PriMarg.Left
            Ypos = (i + 2) * cellNum + VR1 + DX  'タイトルの次行の開始位置

            rc.Width = 33
            rc.Height = 4

            ' Places the items four per row in 35 mm boxes, which fills the 140 mm table width.
            ' For items one to four, WAmari 0 to 3 gives X offsets of 0, 35, 70 and 105. On the
            ' fifth item WAmari exceeds 4, so Y drops one cellNum, X returns to the margin and
            ' WAmari restarts at 1, which puts the sixth item at +35.
            For k = 0 To ComboN2.Items.Count - 1
                Xpos = 35 * WAmari + PriMarg.Left  '一列5こ分の開始位置
                WAmari = WAmari + 1 '一列5こ分の變数値を1増やす
                If WAmari > 4 Then 'もし5個作ったら、
                    Ypos = Ypos + cellNum  '作った分だけY軸を1増やし、
                    Xpos = PriMarg.Left 'X軸を元に戻す。
                    WAmari = 1 '変数に1を入れ、↓の文字列の開始位置のX軸に１をかけるようにする。
                End If
                ' Items are numbered from 1 by their index in ComboN2.
                prntStr = "(" & (k + 1) & ") " & ComboN2.Items(k)
                e.Graphics.DrawRectangle(PrintPen4, Xpos, Ypos, 35, cellNum)
                rc.X = Xpos + DX
                rc.Y = Ypos + DX
                e.Graphics.DrawString(prntStr, fnt2, Brushes.Black, rc)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Resets CurrentPage so that PrintPage starts from the first grid row. The dialog size is
    ''' taken from the paper size in hundredths of an inch and capped at MDIFEL's size minus 20. It
    ''' is then scaled to 0.78 x 0.8 in portrait, or 0.75 x 0.82 in landscape with width and height
    ''' swapped. AutoZoom is switched on after the fixed zoom of 0.75 has been set.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Dim SW As Integer
        Dim SH As Integer

        ' ==========================================================
        ' 印刷プレビュー
        ' ----------------------------------------------------------
        ActivateMdiChild(ActiveMdiChild)
        CurrentPage = 0
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.StartPosition = FormStartPosition.CenterScreen
        PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
        EndPage = PrintDialog1.PrinterSettings.MaximumPage
        PrintPreviewDialog1.PrintPreviewControl.Zoom = 0.75
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            'サイズの向き「縦」の場合
            SW = PrintDocument1.DefaultPageSettings.PaperSize.Width
            SH = PrintDocument1.DefaultPageSettings.PaperSize.Height
            If SW >= MDIFEL.Width - 20 Then
                SW = MDIFEL.Width - 20
            End If
            If SH >= MDIFEL.Height - 20 Then
                SH = MDIFEL.Height - 20
            End If
            PrintPreviewDialog1.Size = New System.Drawing.Size(SW * 0.78, SH * 0.8)
        Else
            'サイズの向き「横」(90度回転)の場合
            SH = PrintDocument1.DefaultPageSettings.PaperSize.Width
            SW = PrintDocument1.DefaultPageSettings.PaperSize.Height
            If SW >= MDIFEL.Width - 20 Then
                SW = MDIFEL.Width - 20
            End If
            If SH >= MDIFEL.Height - 20 Then
                SH = MDIFEL.Height - 20
            End If
            PrintPreviewDialog1.Size = New System.Drawing.Size(SW * 0.75, SH * 0.82)
        End If
        PrintPreviewDialog1.PrintPreviewControl.AutoZoom = True
        PrintPreviewDialog1.PrintPreviewControl.AutoSize = True
        PrintPreviewDialog1.ShowDialog()
        ' ==========================================================
    End Sub

    ''' <summary>
    ''' Prints only when the user confirms the print dialog. PrintPage then runs page by page until
    ''' it sets HasMorePages to False.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A preview leaves its own controller on the document (Mono), which would print to
            ' the preview again instead of the printer.
            PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Each level uses a pair of images: index 2n when collapsed and 2n+1 when expanded. The
    ''' collapsed indices 0, 2 and 4 match those Set_TreeMain assigns when it adds nodes. Nodes
    ''' deeper than level 3 keep their current image.
    ''' </summary>
    Private Sub TreeView1_AfterCollapse(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCollapse
        Select Case eventArgs.Node.Level
            Case 0
                eventArgs.Node.ImageIndex = 0
            Case 1
                eventArgs.Node.ImageIndex = 2
            Case 2
                eventArgs.Node.ImageIndex = 4
            Case 3
                eventArgs.Node.ImageIndex = 6 '３レベル目の反転イメージ配列/閉じてるイメージ配列
        End Select
    End Sub

    ''' <summary>
    ''' This is the expanded half of the same image pairs as AfterCollapse, giving odd indices 1, 3,
    ''' 5 and 7 for levels 0 to 3.
    ''' </summary>
    Private Sub TreeView1_AfterExpand(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterExpand
        Select Case eventArgs.Node.Level
            Case 0
                eventArgs.Node.ImageIndex = 1
            Case 1
                eventArgs.Node.ImageIndex = 3
            Case 2
                eventArgs.Node.ImageIndex = 5
            Case 3
                eventArgs.Node.ImageIndex = 7
        End Select
    End Sub


    ''' <summary>
    ''' Node keys are name paths joined with backslashes. Find searches the whole tree and the code
    ''' takes its first match, so same-named facilities, or same-named equipment under one facility,
    ''' put all their children under the first node. R_Cnt counts the facility roots added and
    ''' decides whether the status label and close button are shown.
    ''' </summary>
    Private Sub Set_TreeMain()
        Dim sisRs As New DataTable
        Dim sisCode As String
        Dim sisName As String
        Dim stbRs As New DataTable
        Dim stbCode As String
        Dim stbName As String
        Dim skbRs As New DataTable
        Dim wsrsRs As New DataTable
        Dim wkrsRs As New DataTable
        Dim kikiCode As String
        Dim kikiName As String
        Dim resSeCod As String

        Dim i As Integer
        Dim ErrMsg As String
        Dim ic As Integer
        Dim si As Short
        Dim ks As Integer
        Dim st As Integer

        Dim R_Cnt As Integer

        sisCode = vbNullString
        sisName = vbNullString
        stbName = vbNullString
        kikiName = vbNullString
        resSeCod = vbNullString

        ' Any Exit Try or exception stops the build where it is, and nodes already added stay in
        ' the tree. R_Cnt still reflects the roots added so far.
        Try
            'データベースオープン
            SisRec_Open(sisRs)
            If sisRs.Rows.Count = 0 Then
                Exit Try
            End If
            ' skbRs is filled only when equipment rows exist. While it is empty, the loop below
            ' skips every device query.
            StbRec_Open(stbRs)
            If stbRs.Rows.Count > 0 Then
                ' 施設、設備処理
                SkbRec_Open(skbRs)
            End If
            'ツリーを作成
            R_Cnt = 0
            For si = 0 To sisRs.Rows.Count - 1
                '施設コードと名称を取得
                sisCode = sisRs.Rows(si).Item(0)
                sisName = sisRs.Rows(si).Item(1)
                With TreeView1
                    ' The root's key and text are both the facility name, and image 0 is the
                    ' collapsed level-0 image.
                    .Nodes.Add(sisName, sisName, 0)
                    R_Cnt = R_Cnt + 1
                End With
                ' With no equipment this facility gets no equipment nodes, and the build goes on
                ' with the next facility.
                If stbRs.Rows.Count = 0 Then
                    Continue For
                Else
                    wsrsRs = New DataTable
                    ' A failed equipment query has already shown its own message, and Exit Try
                    ' then ends the whole build rather than only this facility.
                    If Not WsrsRec_set(sisCode, wsrsRs) Then
                        Exit Try
                    End If
                    If wsrsRs.Rows.Count > 0 Then
                        For st = 0 To wsrsRs.Rows.Count - 1
                            ' Column 1 of WsrsRec_set's result is the equipment code, and rows
                            ' where it is null are skipped.
                            If IsDBNull(wsrsRs.Rows(st).Item(1)) = False Then
                                stbCode = wsrsRs.Rows(st).Item(1)
                                ' The equipment key is facility name plus backslash plus equipment
                                ' name, added under the root found by the facility key. Image 2 is
                                ' the collapsed level-1 image.
                                With TreeView1
                                    stbName = StbName_Kensaku(stbCode)
                                    '施設の下にコードと施設名称を表示
                                    .Nodes.Find(sisName, True)(0).Nodes.Add(sisName & "\" & stbName, stbName, 2)
                                End With

                                ' With no devices this equipment gets no device nodes, and the loop
                                ' goes on with the next equipment.
                                If skbRs.Rows.Count = 0 Then
                                    Continue For
                                End If

                                wkrsRs = New DataTable
                                ' A failed device query ends the build in the same way as a failed
                                ' equipment query.
                                If Not WkrsRec_set(sisCode, stbCode, wkrsRs) Then
                                    Exit Try
                                End If
                                If wkrsRs.Rows.Count > 0 Then
                                    For ks = 0 To wkrsRs.Rows.Count - 1
                                        ' Column 2 is the device code, and null codes are skipped.
                                        ' The device query has no DISTINCT, so repeated link rows
                                        ' add repeated device nodes with the same key.
                                        If Not IsDBNull(wkrsRs.Rows(ks).Item(2)) Then
                                            kikiCode = wkrsRs.Rows(ks).Item(2)
                                            With TreeView1
                                                kikiName = SkbName_Kensaku(kikiCode)
                                                '設備名称の下に該当機器を表示
                                                .Nodes.Find(sisName & "\" & stbName, True)(0).Nodes.Add(sisName & "\" & stbName & "\" & kikiName, kikiName, 4)
                                            End With
                                        End If
                                    Next
                                End If
                                wkrsRs.Dispose()
                            End If
                        Next
                    End If
                End If
                wsrsRs.Dispose()
            Next
        Catch ex As Exception
            ' Any other error, including an IndexOutOfRangeException from Find(...)(0) returning
            ' no match, ends the build with this message.
            ErrMsg = "データの読込みに失敗しました。(E712)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

        ' When no facility root was added, the status label and close button are shown.
        If R_Cnt > 0 Then
            Lblstatus.Visible = False
            CloseButton.Visible = False
        Else
            Lblstatus.Visible = True
            CloseButton.Visible = True
        End If

        ' These tables are created at declaration, so they exist to dispose even when their
        ' queries failed or were never run.
        sisRs.Dispose()
        stbRs.Dispose()
        skbRs.Dispose()

    End Sub

    ''' <summary>
    ''' Fills Wsrs with distinct pairs of facility and equipment codes for one facility. It keeps
    ''' only links whose equipment sub-category and its master both have 選択=1. It returns False only
    ''' when the query throws, after showing E713, and Wsrs may then be partly filled.
    ''' </summary>
    Private Function WsrsRec_set(ByVal sisCode As String, ByRef Wsrs As DataTable) As Boolean
        Dim adp As New OleDb.OleDbDataAdapter
        Dim myCmd As OleDb.OleDbCommand
        WsrsRec_set = True  '返される値
        myCmd = SetubiModule.oConn.CreateCommand
        Try
            myCmd.CommandText = "SELECT DISTINCT 設備機器連結.施設コード, 設備機器連結.設備コード FROM 設備機器連結 INNER JOIN " _
          & "(設備小分類 INNER JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード) ON 設備機器連結.設備コード = 設備小分類.コード" _
          & " WHERE 設備小分類.選択=1 AND 設備マスタ.選択=1 AND 設備機器連結.施設コード=?"
            ' OLE DB parameters are matched by position to the ? markers. A Nothing code is sent
            ' as an empty string.
            myCmd.Parameters.AddWithValue("?", If(sisCode, ""))

            adp.SelectCommand = myCmd
            adp.Fill(Wsrs)
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "データの読込みに失敗しました。(E713)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            WsrsRec_set = False
        End Try
        ' The Try catches every exception, so the adapter and command are disposed on both the
        ' success and failure paths.
        adp.Dispose()
        myCmd.Dispose()
    End Function

    ''' <summary>
    ''' Fills Wkrs with facility, equipment and device codes for one facility and equipment pair.
    ''' Only devices whose sub-category and master have 選択=1 pass, while the equipment tables take
    ''' part only as join conditions. It returns False only after an exception and message E714.
    ''' </summary>
    Private Function WkrsRec_set(ByVal sisCode As String, ByVal stbCode As String, ByRef Wkrs As DataTable) As Boolean
        Dim adp As New OleDb.OleDbDataAdapter
        Dim myCmd As OleDb.OleDbCommand
        WkrsRec_set = True  '返される値
        myCmd = SetubiModule.oConn.CreateCommand
        Try
            myCmd.CommandText = "SELECT 設備機器連結.施設コード, 設備機器連結.設備コード, 設備機器連結.機器コード FROM (((設備機器連結 INNER JOIN 設備小分類 ON" _
          & " 設備機器連結.設備コード = 設備小分類.コード) INNER JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード) INNER JOIN 機器小分類" _
          & " ON 設備機器連結.機器コード = 機器小分類.コード) INNER JOIN 機器マスタ ON 機器小分類.大分類コード = 機器マスタ.コード WHERE 機器小分類.選択=1" _
          & " AND 機器マスタ.選択=1 AND 設備機器連結.施設コード=?" & " AND 設備機器連結.設備コード=?"
            ' Parameters must be added in the order the ? markers appear: the facility code first,
            ' then the equipment code.
            myCmd.Parameters.AddWithValue("?", If(sisCode, ""))
            myCmd.Parameters.AddWithValue("?", If(stbCode, ""))

            adp.SelectCommand = myCmd
            adp.Fill(Wkrs)
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "データの読込みに失敗しました。(E714)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            WkrsRec_set = False
        End Try
        adp.Dispose()
        myCmd.Dispose()
    End Function

    ''' <summary>
    ''' Loads every column of the selected facilities in code order, which sets the order of the
    ''' root nodes. A failure shows E715 and leaves the table as filled so far; Set_TreeMain treats
    ''' an empty table as having no facilities.
    ''' </summary>
    Private Sub SisRec_Open(ByRef sisRs As DataTable)
        Dim strsql As String
        Dim adp As New OleDb.OleDbDataAdapter
        Dim myCmd As OleDb.OleDbCommand

        myCmd = SetubiModule.oConn.CreateCommand
        Try
            myCmd.CommandText = "SELECT * FROM 施設マスタ WHERE 施設マスタ.選択=1 ORDER BY 施設マスタ.コード"
            adp.SelectCommand = myCmd
            adp.Fill(sisRs)
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "データの読込みに失敗しました。(E715)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        adp.Dispose()
        myCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the code of the first facility with this name. It returns Nothing when no row
    ''' matches, or when the query or conversion fails, in which case it shows E716.
    ''' </summary>
    Private Function SisCode_Kensaku(ByVal sisName As String) As String
        Dim adp As New OleDb.OleDbDataAdapter
        Dim Rs As New DataTable
        Dim myCmd As OleDb.OleDbCommand
        Dim Codoe As String
        Codoe = vbNullString
        myCmd = SetubiModule.oConn.CreateCommand
        Try
            myCmd.CommandText = "SELECT 施設マスタ.コード FROM 施設マスタ WHERE 施設マスタ.名称=?"
            myCmd.Parameters.AddWithValue("?", If(sisName, ""))
            adp.SelectCommand = myCmd
            adp.Fill(Rs)
            If Rs.Rows.Count > 0 Then
                Codoe = Rs.Rows(0).Item(0)
            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "データの読込みに失敗しました。(E716)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Rs.Dispose()
        adp.Dispose()
        myCmd.Dispose()
        SisCode_Kensaku = Codoe
    End Function

    ''' <summary>
    ''' Works the other way round: returns the name of the first facility with this code, or Nothing
    ''' when none matches or an error occurs, in which case it shows E717.
    ''' </summary>
    Private Function SisName_Kensaku(ByVal sisCode As String) As String
        Dim adp As New OleDb.OleDbDataAdapter
        Dim Rs As New DataTable
        Dim myCmd As OleDb.OleDbCommand
        Dim Codoe As String
        Codoe = vbNullString
        myCmd = SetubiModule.oConn.CreateCommand
        Try
            myCmd.CommandText = "SELECT 施設マスタ.名称 FROM 施設マスタ WHERE 施設マスタ.コード=?"
            myCmd.Parameters.AddWithValue("?", If(sisCode, ""))
            adp.SelectCommand = myCmd
            adp.Fill(Rs)
            If Rs.Rows.Count > 0 Then
                Codoe = Rs.Rows(0).Item(0)
            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "データの読込みに失敗しました。(E717)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Rs.Dispose()
        adp.Dispose()
        myCmd.Dispose()
        SisName_Kensaku = Codoe
    End Function

    ''' <summary>
    ''' Loads the code, detail name, master code and master name of every equipment sub-category
    ''' whose own 選択 and its master's 選択 are both 1. Set_TreeMain checks only whether this table has
    ''' rows. A failure shows E718.
    ''' </summary>
    Private Sub StbRec_Open(ByRef StbRs As DataTable)
        Dim adp As New OleDb.OleDbDataAdapter
        Dim myCmd As OleDb.OleDbCommand

        myCmd = SetubiModule.oConn.CreateCommand
        Try
            myCmd.CommandText = "SELECT 設備小分類.コード, 設備小分類.詳細名, 設備小分類.大分類コード, 設備マスタ.名称" _
                                & " FROM 設備小分類 INNER JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード" _
                                & " WHERE 設備小分類.選択=1 AND 設備マスタ.選択=1"

            adp.SelectCommand = myCmd
            adp.Fill(StbRs)
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "データの読込みに失敗しました。(E718)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        adp.Dispose()
        myCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the code of the first equipment sub-category with this detail name. Unlike the
    ''' facility lookups, no match or a failure returns the fixed text set as Codoe's initial value
    ''' rather than Nothing. A failure also shows E719.
    ''' </summary>
    Private Function StbCode_Kensaku(ByVal StbName As String) As String
        Dim adp As New OleDb.OleDbDataAdapter
        Dim Rs As New DataTable
        Dim myCmd As OleDb.OleDbCommand
        Dim Codoe As String
        Codoe = "(読込失敗)"
        myCmd = SetubiModule.oConn.CreateCommand
        Try
            myCmd.CommandText = "SELECT 設備小分類.コード FROM 設備小分類 WHERE 設備小分類.詳細名=?"
            myCmd.Parameters.AddWithValue("?", If(StbName, ""))
            adp.SelectCommand = myCmd
            adp.Fill(Rs)
            If Rs.Rows.Count > 0 Then
                Codoe = Rs.Rows(0).Item(0)
            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "データの読込みに失敗しました。(E719)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        Rs.Dispose()
        adp.Dispose()
        myCmd.Dispose()
        StbCode_Kensaku = Codoe
    End Function
End Class
