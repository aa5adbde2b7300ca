' Prints the record list on the selected tab as a paged table with a title, a page number, column
' headings and ruled lines, and offers a preview command and a print command. The PrintPage
' handler picks the grid that matches SSTab1's selected tab. It draws rows from PriCount onward
' until the page is full, then keeps the next row in PriCount and advances CurrentPage so that the
' following PrintPage call resumes there. CurrentPage and PriCount are form state shared across
' calls: the preview command resets CurrentPage to 0, a page with CurrentPage 0 restarts at grid
' row 1, and a last page sets CurrentPage back to 0. The print command sends the same document to
' the chosen printer through a standard print controller.
Partial Friend Class Frm_Masta0
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called once per page by PrintDocument1. Page settings come in hundredths of an inch and are
    ''' multiplied by 0.254 to get millimetres, because the drawing below uses
    ''' GraphicsUnit.Millimeter, so every coordinate and size here is in mm.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim l As Integer                        '印刷行数
        PriMarg.Left = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Left)
        PriMarg.Top = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Top)
        PriMarg.Bottom = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom)
        PriMarg.Right = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Right)
        Dim rowhei As Integer
        Dim mostr As String
        Dim pDic As Pen
        Dim StrFmt As StringFormat
        Dim g As Graphics
        Dim k1, k2 As Integer
        Dim k3 As Integer
        Dim J As Integer
        Dim rec1, rec2, rec3, rec4 As RectangleF
        Dim p2, p3, p4 As Integer
        Dim pC0, pC1 As PointF
        Dim n As Integer


        ' PriMarg.Landscape, not the document's own Landscape setting, decides whether the paper
        ' width and height are swapped.
        If PriMarg.Landscape = False Then
            PriMarg.PaperHeight = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height)
            PriMarg.PaperWidth = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width)
        Else
            PriMarg.PaperWidth = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height)
            PriMarg.PaperHeight = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width)
        End If

        ' p2 is the top of the table, 6 mm below the top margin to leave room for the title. k3 is
        ' the lowest y a row may reach: p2 plus the usable height rounded down to whole 10 mm.
        ' Example with a 297 mm height and 25 mm margins: p2 = 31, n = 241 \ 10 = 24, k3 = 31 +
        ' 240 = 271.
        p2 = PriMarg.Top + 6
        n = (PriMarg.PaperHeight - p2 - PriMarg.Bottom) \ 10
        p4 = n * 10
        k1 = (PriMarg.PaperWidth - PriMarg.Left - PriMarg.Right) \ 50
        p3 = k1 * 50
        k3 = p2 + p4

        g = e.Graphics                                          '印刷イメージの設定
        pDic = New Pen(Color.Blue, 0.8)                         '細い罫線
        Dim pDic1 As New Pen(Color.Red, 0.3)                    '細い罫線
        Dim pDic2 As New Pen(Color.Green, 0.5)                  '細い罫線
        Dim pDic4 As New Pen(Color.Blue, 2)                     '大きい罫線
        pC0 = New PointF(0, 100)
        pC1 = New PointF(210, 100)
        Dim LGBr As New System.Drawing.Drawing2D.LinearGradientBrush(pC0, pC1, Color.Red, Color.Wheat)
        Dim HBr As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Cross, Color.Green)
        Dim F14B As New Font("ＭＳ 明朝", 14, FontStyle.Bold)
        Dim F10 As New Font("ＭＳ Ｐゴシック", 10)
        rowhei = 1      '行の高さ
        mostr = vbNullString

        Dim pDic3 As New Pen(Color.Green, 0.2)
        StrFmt = New StringFormat
        StrFmt.FormatFlags = StrFmt.FormatFlags Or StringFormatFlags.NoWrap              '行折り返しの禁止

        ' The table width is set to 180 mm, which matches the column cells below, since the last
        ' one ends at Left + 180.
        p3 = 180
        g.PageUnit = GraphicsUnit.Millimeter

        ' A first page starts at grid row 1, so row 0 of each grid is never printed as data.
        If CurrentPage = 0 Then
            PriCount = 1
        End If

        ' Four column cells: NO 20 mm, code 40 mm, name and kana 57 mm each. Their height is
        ' F10.Height scaled by 0.254. Only Y changes per row.
        rec1 = New RectangleF(PriMarg.Left, p2 + 1, 20, 0.254F * F10.Height)         'NO
        rec2 = New RectangleF(PriMarg.Left + 20, p2 + 1, 40, 0.254F * F10.Height)
        rec3 = New RectangleF(PriMarg.Left + 63, p2 + 1, 57, 0.254F * F10.Height)
        rec4 = New RectangleF(PriMarg.Left + 123, p2 + 1, 57, 0.254F * F10.Height)

        ' The page number is right-aligned in the kana column, 5 mm above the table top (p2 + 1 -
        ' 6).
        mostr = "P." & CStr(CurrentPage + 1)
        rec4.Y = p2 + rowhei - 6
        StrFmt.Alignment = StringAlignment.Far
        e.Graphics.DrawString(mostr, F10, Brushes.Black, rec4, StrFmt)

        ' The heading row fills the first 6 mm band. NO and code are centred through StrFmt, while
        ' name and kana use default formatting, so they are left-aligned and may wrap.
        rec4.Y = p2 + rowhei
        StrFmt.Alignment = StringAlignment.Center
        e.Graphics.DrawString("NO", F10, Brushes.Black, rec1, StrFmt)
        e.Graphics.DrawString("コード", F10, Brushes.Black, rec2, StrFmt)
        e.Graphics.DrawString("名　　　称", F10, Brushes.Black, rec3)
        e.Graphics.DrawString("ﾌ ﾘ ｶﾞ ﾅ", F10, Brushes.Black, rec4)

        ' A rule under the heading, plus column separators 20, 60 and 120 mm from the left margin.
        e.Graphics.DrawLine(pDic, PriMarg.Left, p2 + 6, p3 + PriMarg.Left, p2 + 6) '罫線
        e.Graphics.DrawLine(pDic2, 20 + PriMarg.Left, p2, 20 + PriMarg.Left, p2 + 6)
        e.Graphics.DrawLine(pDic2, 60 + PriMarg.Left, p2, 60 + PriMarg.Left, p2 + 6)
        e.Graphics.DrawLine(pDic2, 120 + PriMarg.Left, p2, 120 + PriMarg.Left, p2 + 6)
        ' J counts the 6 mm bands used on this page and starts at 1 for the heading. A data row
        ' drawn as band J spans p2 + (J-1)*6 to p2 + J*6.
        J = 1
        ' The three tab cases differ only in the title text and the grid, so a layout change must
        ' be made in all three.
        Select Case SSTab1.SelectedIndex
            Case 0
                e.Graphics.DrawString(myStep1 & "一覧", F14B, Brushes.Blue, PriMarg.Left, PriMarg.Top)
                With MSHFlexGrid1
                    If .Rows > 1 Then       '明細部の表示
                        FlxSet = True
                        ' Before each row, the loop checks whether one more band would reach k3.
                        ' If so, PriCount keeps this row so that the next page starts with it.
                        ' With p2 = 31 and k3 = 271 the stop comes at J = 39, so a page holds 38
                        ' data rows.
                        For l = PriCount To .Rows - 1   '明細部の表示
                            If (J + 1) * 6 + p2 >= k3 Then
                                PriCount = l
                                Exit For
                            End If
                            J = J + 1
                            ' NO prints the grid row index l, not a count within the page, so
                            ' numbering continues across pages. Grid columns 1 to 3 supply code,
                            ' name and kana, and column 0 is not printed.
                            mostr = CStr(l)
                            rec1.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec1, StrFmt) 'NO
                            mostr = .TextMatrix(l, 1)
                            rec2.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec2, StrFmt) 'コード
                            mostr = .TextMatrix(l, 2)
                            rec3.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec3) '名　　　称
                            mostr = .TextMatrix(l, 3)
                            rec4.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec4) 'カナ

                            ' Each row gets a red bottom rule and green column separators over its
                            ' own band only.
                            e.Graphics.DrawLine(pDic1, PriMarg.Left, J * 6 + p2, p3 + PriMarg.Left, J * 6 + p2) '罫線
                            e.Graphics.DrawLine(pDic2, 20 + PriMarg.Left, (J - 1) * 6 + p2, 20 + PriMarg.Left, J * 6 + p2)
                            e.Graphics.DrawLine(pDic2, 60 + PriMarg.Left, (J - 1) * 6 + p2, 60 + PriMarg.Left, J * 6 + p2)
                            e.Graphics.DrawLine(pDic2, 120 + PriMarg.Left, (J - 1) * 6 + p2, 120 + PriMarg.Left, J * 6 + p2)
                        Next
                        ' FlxSet is True only while this loop reads the grid.
                        FlxSet = False
                    End If

                    ' A For loop that runs to completion leaves l at .Rows, so l >= .Rows means
                    ' every row is printed. An early Exit For leaves l below .Rows and requests
                    ' another page. Resetting CurrentPage to 0 makes the next job restart at row
                    ' 1.
                    If .Rows <= 1 OrElse l >= .Rows Then                  '最後のページなら
                        e.HasMorePages = False
                        CurrentPage = 0
                    Else
                        e.HasMorePages = True                '印刷ページの改頁
                        CurrentPage = CurrentPage + 1
                    End If
                End With
            Case 1
                e.Graphics.DrawString(myStep2 & "一覧", F14B, Brushes.Blue, PriMarg.Left, PriMarg.Top)
                With MSHFlexGrid2
                    If .Rows > 1 Then       '明細部の表示
                        FlxSet = True
                        For l = PriCount To .Rows - 1   '明細部の表示
                            If (J + 1) * 6 + p2 >= k3 Then
                                PriCount = l
                                Exit For
                            End If
                            J = J + 1
                            mostr = CStr(l)
                            rec1.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec1, StrFmt) 'NO
                            mostr = .TextMatrix(l, 1)
                            rec2.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec2, StrFmt) 'コード
                            mostr = .TextMatrix(l, 2)
                            rec3.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec3) '名　　　称
                            mostr = .TextMatrix(l, 3)
                            rec4.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec4) 'カナ

                            e.Graphics.DrawLine(pDic1, PriMarg.Left, J * 6 + p2, p3 + PriMarg.Left, J * 6 + p2) '罫線
                            e.Graphics.DrawLine(pDic2, 20 + PriMarg.Left, (J - 1) * 6 + p2, 20 + PriMarg.Left, J * 6 + p2)
                            e.Graphics.DrawLine(pDic2, 60 + PriMarg.Left, (J - 1) * 6 + p2, 60 + PriMarg.Left, J * 6 + p2)
                            e.Graphics.DrawLine(pDic2, 120 + PriMarg.Left, (J - 1) * 6 + p2, 120 + PriMarg.Left, J * 6 + p2)
                        Next
                        FlxSet = False
                    End If
                    If .Rows <= 1 OrElse l >= .Rows Then                  '最後のページなら
                        e.HasMorePages = False
                        CurrentPage = 0
                    Else
                        e.HasMorePages = True                '印刷ページの改頁
                        CurrentPage = CurrentPage + 1
                    End If
                End With
            Case 2
                e.Graphics.DrawString(myStep3 & "一覧", F14B, Brushes.Blue, PriMarg.Left, PriMarg.Top)
                With MSHFlexGrid3
                    If .Rows > 1 Then       '明細部の表示
                        FlxSet = True
                        For l = PriCount To .Rows - 1   '明細部の表示
                            If (J + 1) * 6 + p2 >= k3 Then
                                PriCount = l
                                Exit For
                            End If
                            J = J + 1
                            mostr = CStr(l)
                            rec1.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec1, StrFmt) 'NO
                            mostr = .TextMatrix(l, 1)
                            rec2.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec2, StrFmt) 'コード
                            mostr = .TextMatrix(l, 2)
                            rec3.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec3) '名　　　称
                            mostr = .TextMatrix(l, 3)
                            rec4.Y = (J - 1) * 6 + p2 + rowhei
                            e.Graphics.DrawString(mostr, F10, Brushes.Black, rec4) 'カナ

                            e.Graphics.DrawLine(pDic1, PriMarg.Left, J * 6 + p2, p3 + PriMarg.Left, J * 6 + p2) '罫線
                            e.Graphics.DrawLine(pDic2, 20 + PriMarg.Left, (J - 1) * 6 + p2, 20 + PriMarg.Left, J * 6 + p2)
                            e.Graphics.DrawLine(pDic2, 60 + PriMarg.Left, (J - 1) * 6 + p2, 60 + PriMarg.Left, J * 6 + p2)
                            e.Graphics.DrawLine(pDic2, 120 + PriMarg.Left, (J - 1) * 6 + p2, 120 + PriMarg.Left, J * 6 + p2)
                        Next
                        FlxSet = False
                    End If
                    If .Rows <= 1 OrElse l >= .Rows Then                  '最後のページなら
                        e.HasMorePages = False
                        CurrentPage = 0
                    Else
                        e.HasMorePages = True                '印刷ページの改頁
                        CurrentPage = CurrentPage + 1
                    End If
                End With
        End Select

        ' The outer frame covers the heading and every drawn row, J*6 mm high. For a tab index
        ' outside 0 to 2, J stays 1, only the heading band is framed, and HasMorePages keeps its
        ' default of False.
        e.Graphics.DrawRectangle(pDic, PriMarg.Left, p2, p3, J * 6)
        ' The drawing objects are created anew on each page call and released here before it
        ' returns.
        pDic.Dispose() : pDic1.Dispose() : pDic2.Dispose() : pDic3.Dispose() : pDic4.Dispose()
        LGBr.Dispose() : HBr.Dispose() : F14B.Dispose() : F10.Dispose() : StrFmt.Dispose()
    End Sub

    ''' <summary>
    ''' Opens a preview of PrintDocument1, with the dialog sized from the paper size and kept within
    ''' the main window.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Dim wdh As Integer
        Dim ght As Integer
        ActivateMdiChild(Me.ActiveMdiChild)
        '印刷プレビュー画面の作成、改頁初期化（暫定処理 2018/08/20 Ver005
        CurrentPage = 0
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.StartPosition = FormStartPosition.CenterScreen       '印刷プレビュー画面の開始点をスクリーン中央

        PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
        EndPage = PrintDialog1.PrinterSettings.MaximumPage                      '印刷可能ページ数

        PrintPreviewDialog1.PrintPreviewControl.Zoom = (0.75)
        ' The paper size, in hundredths of an inch, is used as a size in pixels, capped at
        ' MDIFEL's size minus 20, then scaled down. Example: portrait paper of 827 x 1169 with
        ' MDIFEL at 1024 x 768 keeps the width at 827, caps the height to 748, and gives a 645 x
        ' 598 dialog.
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            wdh = PrintDocument1.DefaultPageSettings.PaperSize.Width
            ght = PrintDocument1.DefaultPageSettings.PaperSize.Height
            If wdh >= (MDIFEL.Width - 20) Then wdh = MDIFEL.Width - 20
            If ght >= (MDIFEL.Height - 20) Then ght = MDIFEL.Height - 20
            PrintPreviewDialog1.Size = New Size(CInt((wdh) * 0.78), CInt((ght) * 0.8))
        Else
            ' For landscape the paper sides are swapped before capping, and the scale factors
            ' become 0.75 and 0.82.
            ght = PrintDocument1.DefaultPageSettings.PaperSize.Width
            wdh = PrintDocument1.DefaultPageSettings.PaperSize.Height
            If wdh >= (MDIFEL.Width - 20) Then wdh = MDIFEL.Width - 20
            If ght >= (MDIFEL.Height - 20) Then ght = MDIFEL.Height - 20
            PrintPreviewDialog1.Size = New Size(CInt(wdh * 0.75), CInt(ght * 0.82))
        End If

        ' Auto zoom is turned on after the fixed 0.75 zoom, so the control sizes the page to fit
        ' itself.
        PrintPreviewDialog1.PrintPreviewControl.AutoZoom = True
        PrintPreviewDialog1.PrintPreviewControl.AutoSize = True
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        ' CurrentPage is not reset here, so the job starts from whatever page state the last
        ' preview or print left, which a finished job leaves at 0.
        If PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' A preview leaves its own controller on the document (Mono), which would print to
            ' the preview again instead of the printer.
            PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub
End Class
