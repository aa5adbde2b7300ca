' Prints or previews one of two grids as a ruled table of six columns, with a title, a page number
' and an outer frame on each page. The print-page handler works in millimetres, lays out the
' header band, then draws data rows until the next one would cross the bottom limit, and asks for
' another page if rows remain. Two form-level values carry state between pages: CurrentPage counts
' pages already drawn and PriCount holds the grid row the next page starts from. Both menu
' handlers hand the same PrintDocument1 to a preview dialog or to the printer, so layout and
' paging are identical for both.
Option Strict Off
Option Explicit On
Partial Friend Class Frm_Masta1
	Inherits System.Windows.Forms.Form

	'***  プリビュー表示・印刷		サブルーチン  ***

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Runs once per page; all pens, brushes, fonts and the string format are built here and
        ' disposed at the end, so nothing drawing-related outlives a page.
        Dim i, j, cnt, k, myNest As Integer
        Dim myOutLine, myVertical, myHorizontal, myBold As System.Drawing.Pen
        Dim myMoji1, myMoji2, myMoji3, myMoji4 As RectangleF
        Dim myMoji5, myMoji6, myMhead As RectangleF
        Dim myL, myT, myH, myV, stY, stX As Integer
        Dim myHead1, myHead2 As PointF
        Dim myGrad As Drawing2D.LinearGradientBrush
        Dim myHatch As Drawing2D.HatchBrush
        Dim myPrintString As String
        Dim myMidasi As Font
        Dim myMojihan As Font
        Dim myRow, myHH As Integer
        Dim myStrPos As System.Drawing.StringFormat
        Dim myPrintGrp As Graphics

        '印刷用紙の設定
        PriMarg.Left = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Left)
        PriMarg.Top = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Top)
        PriMarg.Bottom = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom)
        PriMarg.Right = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Right)


        ' In landscape the paper's stored width and height are swapped so PaperWidth and
        ' PaperHeight describe the page as it is drawn.
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            '縦のとき
            PriMarg.PaperHeight = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height)
            PriMarg.PaperWidth = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width)
        Else
            PriMarg.PaperWidth = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height)
            PriMarg.PaperHeight = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width)
        End If

        ' The title is drawn at the top margin and the table starts 6 mm below it.
        stY = PriMarg.Top + 6
        ' The usable height is rounded down to a multiple of 10 mm to give the bottom limit myHH;
        ' for A4 portrait with 1-inch margins, height 297, stY 31 and bottom 25 give 241 \ 10 =
        ' 24, myT = 240 and myHH = 271.
        myV = (PriMarg.PaperHeight - stY - PriMarg.Bottom) \ 10
        myT = myV * 10
        myH = (PriMarg.PaperWidth - PriMarg.Left - PriMarg.Right) \ 50
        myL = myH * 50
        myHH = stY + myT

        '印刷描画領域の設定
        myPrintGrp = e.Graphics

        myOutLine = New Pen(Color.Blue, 0.8)
        myVertical = New Pen(Color.Red, 0.3)
        myHorizontal = New Pen(Color.Green, 0.5)
        myBold = New Pen(Color.Blue, 2)

        myHead1 = New PointF(0.0, 100.0)
        myHead2 = New PointF(210.0, 100.0)
        myGrad = New Drawing2D.LinearGradientBrush(myHead1, myHead2, Color.Red, Color.Wheat)
        myHatch = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Cross, Color.Green)
        myMidasi = New System.Drawing.Font("ＭＳ 明朝", 14, FontStyle.Bold)
        myMojihan = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)

        myRow = 1
        myPrintString = Nothing

        myStrPos = New System.Drawing.StringFormat
        myStrPos.FormatFlags = myStrPos.FormatFlags Or System.Drawing.StringFormatFlags.NoWrap

        ' The table width is fixed at 182 mm, whatever the paper width; every full-width rule and
        ' the outer frame use this value.
        myL = 182

        ' From here on every coordinate, including the millimetre margins, is read as millimetres
        ' by the graphics object.
        myPrintGrp.PageUnit = GraphicsUnit.Millimeter

        ' A CurrentPage of 0 means a new run, so printing restarts at grid row 1; row 0 is never
        ' printed as data.
        If CurrentPage = 0 Then
            PriCount = 1
        End If

        '印刷対象と定義

        'NO行
        myMoji1 = New System.Drawing.RectangleF(PriMarg.Left, stY + myRow, 12, 0.254F * myMojihan.Height)

        'マルチ行
        myMoji2 = New System.Drawing.RectangleF(PriMarg.Left + 12, stY + myRow, 25, 0.254F * myMojihan.Height)
        myMoji3 = New System.Drawing.RectangleF(PriMarg.Left + 40, stY + myRow, 37, 0.254F * myMojihan.Height)
        myMoji4 = New System.Drawing.RectangleF(PriMarg.Left + 80, stY + myRow, 37, 0.254F * myMojihan.Height)
        myMoji5 = New System.Drawing.RectangleF(PriMarg.Left + 117, stY + myRow, 23, 0.254F * myMojihan.Height)
        myMoji6 = New System.Drawing.RectangleF(PriMarg.Left + 145, stY + myRow, 37, 0.254F * myMojihan.Height)

        '頁の出力
        myPrintString = "P." & CurrentPage + 1

        ' The last column box is lifted 6 mm, into the band above the table, and right-aligned for
        ' the page number, then put back and switched to centred for the cells below.
        myMoji6.Y = stY + myRow - 6
        myStrPos.Alignment = StringAlignment.Far
        e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji6, myStrPos)

        myMoji6.Y = stY + myRow
        myStrPos.Alignment = StringAlignment.Center
        ' i counts 6 mm bands used on this page; band 1 is the column header, so data rows start
        ' at band 2.
        i = 1

        ' The selected tab decides which grid and which prefix are printed; both branches share
        ' one layout.
        Select Case SSTab1.SelectedIndex

            Case 0
                ' Cells drawn with myStrPos are centred, those drawn without it are left-aligned.
                e.Graphics.DrawString(myStep2 & "小分類一覧", myMidasi, Brushes.Blue, PriMarg.Left, PriMarg.Top)
                '項目見出し
                e.Graphics.DrawString("NO", myMojihan, Brushes.Black, myMoji1, myStrPos)
                e.Graphics.DrawString("小分類コード", myMojihan, Brushes.Black, myMoji2, myStrPos)
                e.Graphics.DrawString(myStep2 & "小分類名称", myMojihan, Brushes.Black, myMoji3)
                e.Graphics.DrawString("ﾌ ﾘ ｶﾞ ﾅ", myMojihan, Brushes.Black, myMoji4)
                e.Graphics.DrawString(myStep2 & "コード", myMojihan, Brushes.Black, myMoji5, myStrPos)
                e.Graphics.DrawString(myStep2 & "名（大分類）", myMojihan, Brushes.Black, myMoji6)
                '罫線　横
                e.Graphics.DrawLine(myOutLine, PriMarg.Left, stY + 1 * 6, myL + PriMarg.Left, stY + 1 * 6)
                '罫線　縦
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 12, stY + 0 * 6, PriMarg.Left + 12, stY + 1 * 6)
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 37, stY + 0 * 6, PriMarg.Left + 37, stY + 1 * 6)
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 77, stY + 0 * 6, PriMarg.Left + 77, stY + 1 * 6)
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 117, stY + 0 * 6, PriMarg.Left + 117, stY + 1 * 6)
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 142, stY + 0 * 6, PriMarg.Left + 142, stY + 1 * 6)

                With MSHFlexGrid1
                    ' A grid with only row 0 prints just the header band and ends the run.
                    If .Rows > 1 Then
                        For cnt = PriCount To .Rows - 1
                            '項目数
                            If ((1 + i) * 6 + stY) >= myHH Then
                                PriCount = cnt
                                Exit For
                            Else
                                i = i + 1
                            End If

                            'NO行だけ項目の定義
                            myPrintString = cnt
                            ' Text sits 1 mm (myRow) below the top of its band.
                            myMoji1.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji1, myStrPos)

                            myPrintString = .TextMatrix(cnt, 1)
                            myMoji2.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji2, myStrPos)

                            myPrintString = .TextMatrix(cnt, 2)
                            myMoji3.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji3)

                            myPrintString = .TextMatrix(cnt, 3)
                            myMoji4.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji4)

                            myPrintString = .TextMatrix(cnt, 4)
                            myMoji5.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji5, myStrPos)

                            myPrintString = .TextMatrix(cnt, 5)
                            myMoji6.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji6)

                            '罫線
                            e.Graphics.DrawLine(myVertical, PriMarg.Left, (i * 6 + stY), myL + PriMarg.Left, i * 6 + stY)
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 12, ((i - 1) * 6 + stY), PriMarg.Left + 12, (i * 6 + stY))
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 37, ((i - 1) * 6 + stY), PriMarg.Left + 37, (i * 6 + stY))
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 77, ((i - 1) * 6 + stY), PriMarg.Left + 77, (i * 6 + stY))
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 117, ((i - 1) * 6 + stY), PriMarg.Left + 117, (i * 6 + stY))
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 142, ((i - 1) * 6 + stY), PriMarg.Left + 142, (i * 6 + stY))

                        Next cnt
                    End If

                    ' If the loop ran to completion, cnt is Rows, one past the last index; the run
                    ' is over and CurrentPage returns to 0 so the next preview or print starts
                    ' from row 1. Otherwise PriCount already holds the next row and another page
                    ' is requested.
                    If cnt > .Rows - 1 OrElse .Rows <= 1 Then
                        e.HasMorePages = False
                        CurrentPage = 0
                    Else
                        e.HasMorePages = True
                        CurrentPage = CurrentPage + 1
                    End If
                End With

            Case 1
                ' Same layout and paging as the first tab, but with myStep3 and the second grid.
                e.Graphics.DrawString(myStep3 & "小分類一覧", myMidasi, Brushes.Blue, PriMarg.Left, PriMarg.Top)
                '項目見出し
                e.Graphics.DrawString("NO", myMojihan, Brushes.Black, myMoji1, myStrPos)
                e.Graphics.DrawString("小分類コード", myMojihan, Brushes.Black, myMoji2, myStrPos)
                e.Graphics.DrawString(myStep3 & "小分類名称", myMojihan, Brushes.Black, myMoji3)
                e.Graphics.DrawString("ﾌ ﾘ ｶﾞ ﾅ", myMojihan, Brushes.Black, myMoji4)
                e.Graphics.DrawString(myStep3 & "コード", myMojihan, Brushes.Black, myMoji5, myStrPos)
                e.Graphics.DrawString(myStep3 & "名（大分類）", myMojihan, Brushes.Black, myMoji6)
                '罫線　横
                e.Graphics.DrawLine(myOutLine, PriMarg.Left, stY + 1 * 6, myL + PriMarg.Left, stY + 1 * 6)
                '罫線　縦
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 12, stY + 0 * 6, PriMarg.Left + 12, stY + 1 * 6)
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 37, stY + 0 * 6, PriMarg.Left + 37, stY + 1 * 6)
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 77, stY + 0 * 6, PriMarg.Left + 77, stY + 1 * 6)
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 117, stY + 0 * 6, PriMarg.Left + 117, stY + 1 * 6)
                e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 142, stY + 0 * 6, PriMarg.Left + 142, stY + 1 * 6)

                With MSHFlexGrid2
                    If .Rows > 1 Then
                        For cnt = PriCount To .Rows - 1
                            '項目数
                            If ((1 + i) * 6 + stY) >= myHH Then
                                PriCount = cnt
                                Exit For
                            Else
                                i = i + 1
                            End If

                            'NO行だけ項目の定義
                            myPrintString = cnt
                            myMoji1.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji1, myStrPos)

                            myPrintString = .TextMatrix(cnt, 1)
                            myMoji2.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji2, myStrPos)

                            myPrintString = .TextMatrix(cnt, 2)
                            myMoji3.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji3)

                            myPrintString = .TextMatrix(cnt, 3)
                            myMoji4.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji4)

                            myPrintString = .TextMatrix(cnt, 4)
                            myMoji5.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji5, myStrPos)

                            myPrintString = .TextMatrix(cnt, 5)
                            myMoji6.Y = (i - 1) * 6 + stY + myRow
                            e.Graphics.DrawString(myPrintString, myMojihan, Brushes.Black, myMoji6)

                            '罫線
                            e.Graphics.DrawLine(myVertical, PriMarg.Left, (i * 6 + stY), myL + PriMarg.Left, i * 6 + stY)
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 12, ((i - 1) * 6 + stY), PriMarg.Left + 12, (i * 6 + stY))
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 37, ((i - 1) * 6 + stY), PriMarg.Left + 37, (i * 6 + stY))
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 77, ((i - 1) * 6 + stY), PriMarg.Left + 77, (i * 6 + stY))
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 117, ((i - 1) * 6 + stY), PriMarg.Left + 117, (i * 6 + stY))
                            e.Graphics.DrawLine(myHorizontal, PriMarg.Left + 142, ((i - 1) * 6 + stY), PriMarg.Left + 142, (i * 6 + stY))

                        Next cnt
                    End If

                    ' Same end-of-run test as the first tab, applied to the second grid's row
                    ' count.
                    If cnt > .Rows - 1 OrElse .Rows <= 1 Then
                        e.HasMorePages = False
                        CurrentPage = 0
                    Else
                        e.HasMorePages = True
                        CurrentPage = CurrentPage + 1
                    End If
                End With

        End Select

        '外枠罫線
        e.Graphics.DrawRectangle(myOutLine, PriMarg.Left, stY, myL, i * 1 * 6)

        ' Releases the per-page drawing objects; they must not be used after this point.
        myOutLine.Dispose()
        myVertical.Dispose()
        myHorizontal.Dispose()
        myBold.Dispose()
        myGrad.Dispose()
        myHatch.Dispose()
        myMidasi.Dispose()
        myMojihan.Dispose()
        myStrPos.Dispose()

    End Sub

    ''' <summary>
    ''' Opens a preview; the dialog calls PrintPage for every page, just as a real print does.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        ActivateMdiChild(ActiveMdiChild)
        ' Resets paging so the preview begins at page 1 and grid row 1 even if an earlier run
        ' stopped partway.
        CurrentPage = 0
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
        EndPage = PrintDialog1.PrinterSettings.MaximumPage
        ' This fixed zoom does not last, because AutoZoom is switched back on below and the
        ' control then fits the page itself.
        PrintPreviewDialog1.PrintPreviewControl.Zoom = 0.75
        Dim myW, myH As Integer
        ' Dialog size starts from the paper size in hundredths of an inch, is capped at 20 less
        ' than the MDIFEL size, then scaled. E.g. 827 x 1169 on a 1024 x 768 MDIFEL becomes 827 x
        ' 748, then CInt(645.06) x CInt(598.4) = 645 x 598.
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            myW = PrintDocument1.DefaultPageSettings.PaperSize.Width
            myH = PrintDocument1.DefaultPageSettings.PaperSize.Height

            If myW >= MDIFEL.Width - 20 Then myW = MDIFEL.Width - 20
            If myH >= MDIFEL.Height - 20 Then myH = MDIFEL.Height - 20
            PrintPreviewDialog1.Size = New System.Drawing.Size(CInt(myW * 0.78), CInt(myH * 0.8))
        Else
            ' In landscape the paper's width and height swap roles before the same caps are
            ' applied, with slightly different scale factors.
            myH = PrintDocument1.DefaultPageSettings.PaperSize.Width
            myW = PrintDocument1.DefaultPageSettings.PaperSize.Height
            If myW >= MDIFEL.Width - 20 Then myW = MDIFEL.Width - 20
            If myH >= MDIFEL.Height - 20 Then myH = MDIFEL.Height - 20
            PrintPreviewDialog1.Size = New System.Drawing.Size(CInt(myW * 0.75), CInt(myH * 0.82))
        End If

        PrintPreviewDialog1.PrintPreviewControl.AutoZoom = True
        PrintPreviewDialog1.PrintPreviewControl.AutoSize = True
        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click

        ' Nothing prints unless the user confirms the print dialog.
        If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' A preview leaves its own controller on the document (Mono), which would print to
            ' the preview again instead of the printer.
            PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
            ' Starts from whatever CurrentPage holds; a completed preview or print leaves it at 0,
            ' so this normally begins at row 1.
            PrintDocument1.Print()
        End If

    End Sub

End Class
