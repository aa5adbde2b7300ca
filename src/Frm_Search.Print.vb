' Drives a search form's condition inputs and its printed result list. Paired combo boxes are kept
' on the same index, and choosing a field in ComboKMK rebuilds the operator lists and shows either
' the text boxes or the date pickers that suit the field's type code held in ComboKMKD. Enter
' steps focus from the first operator through both values to SearchB. For output, page setup and
' preview feed PrintDocument1, whose PrintPage handler draws grid rows page by page, carrying the
' next row in PriCount and the page number in CurrentPage between calls; preview resets
' CurrentPage first, and the last page resets it again.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars

Partial Friend Class Frm_Search
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mirrors SBS into SBSC. The reverse handler below assigns the same index back, and
    ''' SelectedIndexChanged is raised only when the index actually changes, so the pair settles
    ''' after one round instead of looping.
    ''' </summary>
    Private Sub ComboSBS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSBS.SelectedIndexChanged
        ComboSBSC.SelectedIndex = ComboSBS.SelectedIndex
    End Sub

    ''' <summary>
    ''' Reverse of the handler above, so either box of the pair can be used to pick the entry.
    ''' </summary>
    Private Sub ComboSBSC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSBSC.SelectedIndexChanged
        ComboSBS.SelectedIndex = ComboSBSC.SelectedIndex
    End Sub

    ''' <summary>
    ''' Same two-way mirroring as the SBS pair, applied to the KMS pair.
    ''' </summary>
    Private Sub ComboKMS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboKMS.SelectedIndexChanged
        ComboKMSC.SelectedIndex = ComboKMS.SelectedIndex
    End Sub

    Private Sub ComboKMSC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboKMSC.SelectedIndexChanged
        ComboKMS.SelectedIndex = ComboKMSC.SelectedIndex
    End Sub

    ''' <summary>
    ''' One-way: ComboKKS drives ComboKKSC.
    ''' </summary>
    Private Sub ComboKKS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboKKS.SelectedIndexChanged
        ComboKKSC.SelectedIndex = ComboKKS.SelectedIndex
    End Sub

    ''' <summary>
    ''' ComboKMKC drives ComboKMK, whose handler then rebuilds the condition inputs just as if the
    ''' field had been chosen in ComboKMK itself.
    ''' </summary>
    Private Sub ComboKMKC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboKMKC.SelectedIndexChanged
        ComboKMK.SelectedIndex = ComboKMKC.SelectedIndex
    End Sub

    ''' <summary>
    ''' Indexes follow the operator list built in ComboKMK_SelectedIndexChanged: 0 is "=", 1 to 4
    ''' the comparisons, 5 "Not", 6 "%" and 7 a blank. Indexes 6 and 7 exist only for field types 1,
    ''' 3 and 4.
    ''' </summary>
    Private Sub ComboOpt1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboOpt1.SelectedIndexChanged

        Select Case ComboOpt1.SelectedIndex
            ' "=" and "Not" take one value, so the second operator keeps only a blank item and
            ' both second-value inputs are disabled; no item is selected here.
            Case 0, 5
                ComboOpt2.Items.Clear()
                ComboOpt2.Items.Add(" ")
                ComboOpt2.Enabled = False
                Txt_Key2.Enabled = False
                DTPicker2.Enabled = False
            ' With "%", the second operator may be blank or "%", but no second value can be
            ' entered.
            Case 6
                ComboOpt2.Items.Clear()
                ComboOpt2.Items.Add(" ")
                ComboOpt2.Items.Add("%")
                ComboOpt2.SelectedIndex = 0
                ComboOpt2.Enabled = True
                Txt_Key2.Enabled = False
                DTPicker2.Enabled = False
            ' With the blank first operator, the only second operator offered is "%".
            Case 7
                ComboOpt2.Items.Clear()
                ComboOpt2.Items.Add("%")
                ComboOpt2.SelectedIndex = 0
                ComboOpt2.Enabled = True
                Txt_Key2.Enabled = False
                DTPicker2.Enabled = False
            ' A comparison in the first operator allows a second comparison, so both ends of a
            ' range such as > 10 and <= 20 can be given; index 0 here is the blank item.
            Case Else
                ComboOpt2.Items.Clear()
                ComboOpt2.Items.Add(" ")
                ComboOpt2.Items.Add("<")
                ComboOpt2.Items.Add("<=")
                ComboOpt2.Items.Add(">")
                ComboOpt2.Items.Add(">=")
                ComboOpt2.SelectedIndex = 0
                ComboOpt2.Enabled = True
                Txt_Key2.Enabled = True
                DTPicker2.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs whenever the field changes. All four value inputs are hidden first, so only those
    ''' matching the new type reappear; an empty type list or blank type text returns with
    ''' everything hidden.
    ''' </summary>
    Private Sub ComboKMK_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboKMK.SelectedIndexChanged

        ' Keeps the companion combo and the type-code combo on the same index, so ComboKMKD.Text
        ' below is the type code of the chosen field.
        ComboKMKC.SelectedIndex = ComboKMK.SelectedIndex
        ComboKMKD.SelectedIndex = ComboKMK.SelectedIndex
        Txt_Key1.Visible = False
        Txt_Key2.Visible = False
        DTPicker1.Visible = False
        DTPicker2.Visible = False

        If ComboKMKD.Items.Count = 0 Then
            Exit Sub
        ElseIf ComboKMKD.Text = vbNullString Then
            Exit Sub
        End If

        ' Type codes 1, 3 and 4 get the extra "%" and blank operators; every other code gets only
        ' "=", the four comparisons and "Not". Setting index 0 raises ComboOpt1's handler, which
        ' for "=" disables the second value, and ComboOpt2 is then reset to a single blank item.
        Select Case CInt(ComboKMKD.Text)
            Case 1, 3, 4
                ComboOpt1.Items.Clear()
                ComboOpt1.Items.Add("=")
                ComboOpt1.Items.Add(">")
                ComboOpt1.Items.Add(">=")
                ComboOpt1.Items.Add("<")
                ComboOpt1.Items.Add("<=")
                ComboOpt1.Items.Add("Not")
                ComboOpt1.Items.Add("%")
                ComboOpt1.Items.Add(" ")
                ComboOpt1.SelectedIndex = 0
                ComboOpt2.Items.Clear()
                ComboOpt2.Items.Add(" ")
            Case Else
                ComboOpt1.Items.Clear()
                ComboOpt1.Items.Add("=")
                ComboOpt1.Items.Add(">")
                ComboOpt1.Items.Add(">=")
                ComboOpt1.Items.Add("<")
                ComboOpt1.Items.Add("<=")
                ComboOpt1.Items.Add("Not")
                ComboOpt1.SelectedIndex = 0
                ComboOpt2.Items.Clear()
                ComboOpt2.Items.Add(" ")
        End Select

        ' Codes 1 to 4 use the text boxes, and 5 to 10 use the date pickers with a display format
        ' per code; any other code leaves all value inputs hidden.
        Select Case CInt(ComboKMKD.Text)
            Case 1 To 4 '--- char, integer, real, denban
                ' Alphanumeric input mode, and both texts are cleared so a value typed for the
                ' previous field is not kept.
                Txt_Key1.ImeMode = System.Windows.Forms.ImeMode.Alpha
                Txt_Key1.Text = vbNullString
                Txt_Key2.Text = vbNullString
                Txt_Key1.Visible = True
                Txt_Key2.Visible = True
                ' Both operators go back to their first item: "=" and the blank.
                ComboOpt1.SelectedIndex = 0
                ComboOpt2.SelectedIndex = 0
            Case 5  '--- date
                DTPicker1.CustomFormat = "yyyy 年 MM 月 dd 日"
                ' Only the full date keeps the drop-down calendar; all the partial date and time
                ' formats below switch to up-down spinners.
                DTPicker1.ShowUpDown = False
                DTPicker1.Visible = True
                DTPicker2.CustomFormat = "yyyy 年 MM 月 dd 日"
                DTPicker2.ShowUpDown = False
            Case 6  '--- year month
                DTPicker1.CustomFormat = "yyyy 年 MM 月"
                DTPicker1.ShowUpDown = True
                DTPicker1.Visible = True
                DTPicker2.CustomFormat = "yyyy 年 MM 月"
                DTPicker2.ShowUpDown = True
            Case 7  '--- month date
                DTPicker1.CustomFormat = "MM 月 dd 日"
                DTPicker1.ShowUpDown = True
                DTPicker1.Visible = True
                DTPicker2.CustomFormat = "MM 月 dd 日"
                DTPicker2.ShowUpDown = True
            Case 8  '--- all time
                DTPicker1.CustomFormat = "HH 時 mm 分 ss 秒"
                DTPicker1.ShowUpDown = True
                DTPicker1.Visible = True
                DTPicker2.CustomFormat = "HH 時 mm 分 ss 秒"
                DTPicker2.ShowUpDown = True
            Case 9  '--- hour minute
                DTPicker1.CustomFormat = "HH 時 mm 分"
                DTPicker1.ShowUpDown = True
                DTPicker1.Visible = True
                DTPicker2.CustomFormat = "HH 時 mm 分"
                DTPicker2.ShowUpDown = True
            Case 10 '--- minute second
                DTPicker1.CustomFormat = "mm 分 ss 秒"
                DTPicker1.ShowUpDown = True
                DTPicker1.Visible = True
                DTPicker2.CustomFormat = "mm 分 ss 秒"
                DTPicker2.ShowUpDown = True
        End Select

        ' The second picker is shown only alongside the first, which is made visible just for
        ' codes 5 to 10.
        If DTPicker1.Visible Then
            DTPicker2.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Clears both pickers' check boxes and disables the button, so it cannot be clicked again
    ''' while UpdFrame is shown on top of the other controls.
    ''' </summary>
    Private Sub SearchButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchButton.Click

        DTPicker1.Checked = False
        DTPicker2.Checked = False
        SearchButton.Enabled = False
        UpdFrame.BringToFront()
        UpdFrame.Visible = True

    End Sub

    ''' <summary>
    ''' The KMS options are enabled only if ComboKMS has entries. RadioButton2 also makes PrintPage
    ''' add an eighth column and widen the table.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

        If RadioButton2.Checked = True Then
            If ComboKMS.Items.Count > 0 Then
                CheckKMS.Enabled = True
                GroupKMS.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' RadioButton1 always disables the KMS options, whatever ComboKMS holds.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        If RadioButton1.Checked = True Then
            CheckKMS.Enabled = False
            GroupKMS.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Enter moves to whichever first-value input is visible for the field's type: the text box for
    ''' codes 1 to 4, otherwise the picker.
    ''' </summary>
    Private Sub ComboOpt1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboOpt1.KeyUp

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            If Txt_Key1.Visible = True Then
                Txt_Key1.Focus()
            Else
                DTPicker1.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' From either first-value input, Enter moves on to the second operator.
    ''' </summary>
    Private Sub Txt_Key1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt_Key1.KeyUp

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ComboOpt2.Focus()
        End If

    End Sub

    Private Sub DTPicker1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTPicker1.KeyUp

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ComboOpt2.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same choice as for the first value: the text box if it is visible, otherwise the second
    ''' picker.
    ''' </summary>
    Private Sub ComboOpt2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboOpt2.KeyUp

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            If Txt_Key2.Visible = True Then
                Txt_Key2.Focus()
            Else
                DTPicker2.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter on either second-value input moves focus to SearchB.
    ''' </summary>
    Private Sub Txt_Key2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt_Key2.KeyUp

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            SearchB.Focus()
        End If

    End Sub

    Private Sub DTPicker2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTPicker2.KeyUp

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            SearchB.Focus()
        End If

    End Sub

    ''' <summary>
    ''' If Frm_Setubi already exists only Msgflg is set; otherwise MDIFEL._ToolStrip_Select is
    ''' called with 7. In both cases Frm_Setubi.ClickFlg ends up False.
    ''' </summary>
    Private Sub SelectMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectMenu.Click

        If Frm_Setubi.Created = True Then
            Msgflg = 1
        Else
            MDIFEL._ToolStrip_Select(7)
        End If
        Frm_Setubi.ClickFlg = False

    End Sub

    ''' <summary>
    ''' Closes MDIFEL, not just this form.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        MDIFEL.Close()
    End Sub

    ''' <summary>
    ''' DefaultPageSettings margins are in hundredths of an inch. Multiplying by 0.254 gives
    ''' millimetres, so a margin of 100 is kept in PriMarg as 25.4.
    ''' </summary>
    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click

        PriMarg.Landscape = PrintDocument1.DefaultPageSettings.Landscape
        PriMarg.Left = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Left
        PriMarg.Top = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Top
        PriMarg.Bottom = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom
        PriMarg.Right = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Right
        Dim PrintPageDialog1 As New Windows.Forms.PageSetupDialog
        ' Assigning Document makes the dialog's PageSettings the document's own
        ' DefaultPageSettings, so the margin writes below go straight into PrintDocument1.
        PrintPageDialog1.Document = PrintDocument1
        PrintPageDialog1.PageSettings.Landscape = PriMarg.Landscape
        ' The dialog is loaded with millimetres times ten, so 25.4 mm becomes 254.
        PrintPageDialog1.PageSettings.Margins.Left = PriMarg.Left * 10
        PrintPageDialog1.PageSettings.Margins.Top = PriMarg.Top * 10
        PrintPageDialog1.PageSettings.Margins.Right = PriMarg.Right * 10
        PrintPageDialog1.PageSettings.Margins.Bottom = PriMarg.Bottom * 10
        ' On OK the chosen settings stay on the document and a preview opens with them.
        If PrintPageDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Console.WriteLine(PrintPageDialog1.PageSettings.Margins)
            PrintPreviewToolStripMenuItem_Click(sender, e)
        Else
            ' On cancel the document still holds the values written above, so the orientation and
            ' margins saved in PriMarg are converted back to hundredths of an inch (25.4 / 0.254 =
            ' 100).
            PrintDocument1.DefaultPageSettings.Landscape = PriMarg.Landscape
            PrintDocument1.DefaultPageSettings.Margins.Left = PriMarg.Left / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Top = PriMarg.Top / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Bottom = PriMarg.Bottom / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Right = PriMarg.Right / 0.254F
        End If
    End Sub

    ''' <summary>
    ''' Called once per page by PrintDocument1. Each call lays out the page in millimetres from the
    ''' current margins, prints a title line and the grid's header row, then as many grid rows as
    ''' fit starting at PriCount, and finally sets HasMorePages. Pens, fonts and the format are
    ''' created and disposed within each call.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim FL1 As System.Drawing.Drawing2D.LinearGradientBrush
        Dim FH1 As System.Drawing.Drawing2D.HatchBrush
        Dim PrintString As String
        Dim PrintFont1 As System.Drawing.Font
        Dim PrintFont2 As System.Drawing.Font
        Dim PrintStringFormat As System.Drawing.StringFormat
        Dim PrintTextG As System.Drawing.Graphics
        Dim n As Integer
        Dim p As Integer
        Dim iE As Integer
        Dim m As Integer
        Dim l As Integer
        Dim B1 As System.Drawing.Pen
        Dim B3 As System.Drawing.Pen
        Dim B4 As System.Drawing.Pen
        Dim B2 As System.Drawing.Pen
        Dim PrintPageRectNO As System.Drawing.RectangleF
        Dim PrintPageRectCode As System.Drawing.RectangleF
        Dim PrintPageRectScode As System.Drawing.RectangleF
        Dim PrintPageRectKname As System.Drawing.RectangleF
        Dim PrintPageRectZname As System.Drawing.RectangleF
        Dim PrintPageRectKurob As System.Drawing.RectangleF
        Dim PrintPageRectNouki As System.Drawing.RectangleF
        Dim PrintPageRectPage As System.Drawing.RectangleF
        Dim d As Integer
        Dim q As Integer
        Dim C As Integer
        Dim tmp As Integer
        Dim grad1a As System.Drawing.PointF
        Dim grad1b As System.Drawing.PointF

        ' Margins and paper size are recomputed in millimetres on every page, with width and
        ' height swapped for landscape.
        PriMarg.Left = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Left
        PriMarg.Top = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Top
        PriMarg.Bottom = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom
        PriMarg.Right = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Right

        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            PriMarg.PaperHeight = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height
            PriMarg.PaperWidth = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width
        Else
            PriMarg.PaperWidth = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height
            PriMarg.PaperHeight = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width
        End If

        '--- 改行可能回数
        m = PriMarg.Top + 6
        ' m is the top of the table, 6 mm under the title. The height left below it is cut down to
        ' whole 10 mm steps, and l is the lowest y a row may reach. Example: A4 portrait (827 x
        ' 1169) with margins of 100 gives Top 25.4, m 31, PaperHeight 296.9, d 241, p 240 and l
        ' 271.
        d = PriMarg.PaperHeight - m - PriMarg.Bottom
        iE = d \ 10
        p = iE * 10
        '--- 改行可能幅
        q = PriMarg.PaperWidth - PriMarg.Left - PriMarg.Right
        n = q \ 50
        C = n * 50
        l = m + p
        PrintTextG = e.Graphics
        B1 = New System.Drawing.Pen(System.Drawing.Color.Blue, 0.8)
        B2 = New System.Drawing.Pen(System.Drawing.Color.Red, 0.3)
        B3 = New System.Drawing.Pen(System.Drawing.Color.Green, 0.5)
        B4 = New System.Drawing.Pen(System.Drawing.Color.Blue, 2)

        ' グラデーションに使う色を決定する
        grad1a = New System.Drawing.PointF(0, 100)
        grad1b = New System.Drawing.PointF(210, 100)
        FL1 = New System.Drawing.Drawing2D.LinearGradientBrush(grad1a, grad1b, System.Drawing.Color.Red, System.Drawing.Color.Wheat)
        FH1 = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Cross, System.Drawing.Color.Green)

        PrintFont1 = New System.Drawing.Font("ＭＳ 明朝", 10)
        PrintFont2 = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)

        tmp = 1
        PrintString = vbNullString
        PrintStringFormat = New System.Drawing.StringFormat
        PrintStringFormat.FormatFlags = PrintStringFormat.FormatFlags Or Drawing.StringFormatFlags.NoWrap
        '--- Gridの幅を設定
        If RadioButton1.Checked = True Then
            C = 212
        Else
            C = 252
        End If
        ' Every coordinate drawn from here on is in millimetres.
        PrintTextG.PageUnit = Drawing.GraphicsUnit.Millimeter
        ' A new job starts at CurrentPage 0, so rows restart at grid row 1, just below the header
        ' row 0.
        If CurrentPage = 0 Then PriCount = 1
        If RadioButton1.Checked = True Then
            PrintString = myStep2 & "データ　検索結果 ：" & lblJoken.Text
        Else
            PrintString = myStep3 & "データ　検索結果 ：" & lblJoken.Text
        End If
        e.Graphics.DrawString(PrintString, PrintFont1, Brushes.Blue, PriMarg.Left, PriMarg.Top)
        ' Each cell sits tmp (1 mm) below its row line, and its x offset falls between the
        ' separator lines drawn at 12, 32, 72, 112, 132, 172 and 212 mm from the left margin.
        PrintPageRectNO = New System.Drawing.RectangleF(PriMarg.Left, m + tmp, 12, 0.254F * PrintFont2.Height)
        PrintPageRectCode = New System.Drawing.RectangleF(PriMarg.Left + 12, m + tmp, 20, 0.254F * PrintFont2.Height)
        PrintPageRectScode = New System.Drawing.RectangleF(PriMarg.Left + 35, m + tmp, 37, 0.254F * PrintFont2.Height)
        PrintPageRectKname = New System.Drawing.RectangleF(PriMarg.Left + 75, m + tmp, 37, 0.254F * PrintFont2.Height)
        PrintPageRectZname = New System.Drawing.RectangleF(PriMarg.Left + 112, m + tmp, 20, 0.254F * PrintFont2.Height)
        PrintPageRectKurob = New System.Drawing.RectangleF(PriMarg.Left + 135, m + tmp, 37, 0.254F * PrintFont2.Height)
        PrintPageRectNouki = New System.Drawing.RectangleF(PriMarg.Left + 175, m + tmp, 37, 0.254F * PrintFont2.Height)
        PrintPageRectPage = New System.Drawing.RectangleF(PriMarg.Left + 215, m + tmp, 37, 0.254F * PrintFont2.Height)
        PrintString = "P." & CStr(CurrentPage + 1)
        ' The page number is drawn right-aligned in the last column's cell raised by 6 mm, which
        ' puts it on the title line at the table's right edge; Y is then put back for the header
        ' text.
        If RadioButton2.Checked = True Then
            PrintPageRectPage.Y = m + tmp - 6
            PrintStringFormat.Alignment = Drawing.StringAlignment.Far
            e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectPage, PrintStringFormat)
            PrintPageRectPage.Y = m + tmp
        Else
            PrintPageRectNouki.Y = m + tmp - 6
            PrintStringFormat.Alignment = Drawing.StringAlignment.Far
            e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectNouki, PrintStringFormat)
            PrintPageRectNouki.Y = m + tmp
        End If
        ' Centre alignment applies only where this format is passed (NO, the code column and the
        ' Zname column); the other cells use DrawString's default left alignment.
        PrintStringFormat.Alignment = Drawing.StringAlignment.Center
        ' n counts drawn rows including the header, so row k of the page starts (k - 1) * 6 mm
        ' below m.
        n = 1

        With MSHFlexGrid1
            e.Graphics.DrawString("NO", PrintFont2, Brushes.Black, PrintPageRectNO, PrintStringFormat)
            ' Grid row 0 holds the header texts. Grid columns 2 to 8 map to the printed columns,
            ' with column 8 printed only when RadioButton2 is checked.
            PrintString = Trim(.TextMatrix(0, 2))
            e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectCode, PrintStringFormat)
            PrintString = Trim(.TextMatrix(0, 3))
            e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectScode)
            PrintString = Trim(.TextMatrix(0, 4))
            e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectKname)
            PrintString = Trim(.TextMatrix(0, 5))
            e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectZname, PrintStringFormat)
            PrintString = Trim(.TextMatrix(0, 6))
            e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectKurob)
            PrintString = Trim(.TextMatrix(0, 7))
            e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectNouki)
            If RadioButton2.Checked = True Then
                PrintString = Trim(.TextMatrix(0, 8))
                e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectPage)
            End If
            ' Thick line under the header, plus the vertical separators over its 6 mm height.
            e.Graphics.DrawLine(B1, PriMarg.Left, m + 6, (C + PriMarg.Left), m + 6)
            e.Graphics.DrawLine(B3, 12 + PriMarg.Left, m, 12 + PriMarg.Left, m + 6)
            e.Graphics.DrawLine(B3, 32 + PriMarg.Left, m, 32 + PriMarg.Left, m + 6)
            e.Graphics.DrawLine(B3, 72 + PriMarg.Left, m, 72 + PriMarg.Left, m + 6)
            e.Graphics.DrawLine(B3, 112 + PriMarg.Left, m, 112 + PriMarg.Left, m + 6)
            e.Graphics.DrawLine(B3, 132 + PriMarg.Left, m, 132 + PriMarg.Left, m + 6)
            e.Graphics.DrawLine(B3, 172 + PriMarg.Left, m, 172 + PriMarg.Left, m + 6)
            If RadioButton2.Checked = True Then
                e.Graphics.DrawLine(B3, 212 + PriMarg.Left, m, 212 + PriMarg.Left, m + 6)
            End If

            If .Rows > 1 Then
                ' Before each row, the loop checks whether the row after the current one would
                ' reach l; if so, PriCount remembers this grid row and the page ends. In the A4
                ' example (m 31, l 271) the test trips at n 39, so 38 data rows fit.
                For q = PriCount To .Rows - 1
                    If (n + 1) * 6 + m >= l Then
                        PriCount = q
                        Exit For
                    End If
                    n = n + 1
                    ' The NO column shows the grid row index, so numbering continues across pages.
                    PrintString = CStr(q)
                    PrintPageRectNO.Y = (n - 1) * 6 + m + tmp
                    e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectNO, PrintStringFormat)
                    PrintString = .TextMatrix(q, 2)
                    PrintPageRectCode.Y = (n - 1) * 6 + m + tmp
                    e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectCode, PrintStringFormat)
                    PrintString = .TextMatrix(q, 3)
                    PrintPageRectScode.Y = (n - 1) * 6 + m + tmp
                    e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectScode)
                    PrintString = .TextMatrix(q, 4)
                    PrintPageRectKname.Y = (n - 1) * 6 + m + tmp
                    e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectKname)
                    PrintString = .TextMatrix(q, 5)
                    PrintPageRectZname.Y = (n - 1) * 6 + m + tmp
                    e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectZname, PrintStringFormat)
                    PrintString = .TextMatrix(q, 6)
                    PrintPageRectKurob.Y = (n - 1) * 6 + m + tmp
                    e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectKurob)
                    PrintString = .TextMatrix(q, 7)
                    PrintPageRectNouki.Y = (n - 1) * 6 + m + tmp
                    e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectNouki)
                    If RadioButton2.Checked = True Then
                        PrintString = .TextMatrix(q, 8)
                        PrintPageRectPage.Y = (n - 1) * 6 + m + tmp
                        e.Graphics.DrawString(PrintString, PrintFont2, Brushes.Black, PrintPageRectPage)
                        ' Thin red rule along the bottom of each 6 mm row.
                        e.Graphics.DrawLine(B2, PriMarg.Left, n * 6 + m, (C + PriMarg.Left), n * 6 + m)
                    Else
                        e.Graphics.DrawLine(B2, PriMarg.Left, n * 6 + m, (C + PriMarg.Left), n * 6 + m)
                    End If
                    e.Graphics.DrawLine(B3, 12 + PriMarg.Left, (n - 1) * 6 + m, 12 + PriMarg.Left, n * 6 + m)
                    e.Graphics.DrawLine(B3, 32 + PriMarg.Left, (n - 1) * 6 + m, 32 + PriMarg.Left, n * 6 + m)
                    e.Graphics.DrawLine(B3, 72 + PriMarg.Left, (n - 1) * 6 + m, 72 + PriMarg.Left, n * 6 + m)
                    e.Graphics.DrawLine(B3, 112 + PriMarg.Left, (n - 1) * 6 + m, 112 + PriMarg.Left, n * 6 + m)
                    e.Graphics.DrawLine(B3, 132 + PriMarg.Left, (n - 1) * 6 + m, 132 + PriMarg.Left, n * 6 + m)
                    e.Graphics.DrawLine(B3, 172 + PriMarg.Left, (n - 1) * 6 + m, 172 + PriMarg.Left, n * 6 + m)
                    If RadioButton2.Checked = True Then
                        e.Graphics.DrawLine(B3, 212 + PriMarg.Left, (n - 1) * 6 + m, 212 + PriMarg.Left, n * 6 + m)
                    End If
                Next q
            End If
        End With

        ' When the loop runs to the end, VB leaves q at .Rows, one past the last row, which ends
        ' the job. An early Exit For leaves q on an unprinted row, so another page is requested.
        ' CurrentPage goes back to 0 at the end, so the next job starts from row 1.
        If MSHFlexGrid1.Rows <= 1 Or q > MSHFlexGrid1.Rows - 1 Then
            e.HasMorePages = False
            CurrentPage = 0
        Else
            e.HasMorePages = True
            CurrentPage = CurrentPage + 1
        End If

        ' The outer border covers the header and every row drawn on this page (n * 6 mm high).
        e.Graphics.DrawRectangle(B1, PriMarg.Left, m, C, n * 6)

        ' These objects are created anew on every PrintPage call, so each call releases them
        ' before returning.
        B1.Dispose()
        B2.Dispose()
        B3.Dispose()
        B4.Dispose()
        FL1.Dispose()
        FH1.Dispose()
        PrintFont1.Dispose()
        PrintFont2.Dispose()
        PrintStringFormat.Dispose()

    End Sub

    ''' <summary>
    ''' Shows the print preview. CurrentPage is reset first so PrintPage starts from grid row 1 even
    ''' if an earlier job did not reach its last page.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Dim tmp1 As Integer
        Dim tmp2 As Integer

        ActivateMdiChild(ActiveMdiChild)
        CurrentPage = 0
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
        EndPage = PrintDialog1.PrinterSettings.MaximumPage
        PrintPreviewDialog1.PrintPreviewControl.Zoom = 0.75

        ' The paper size in hundredths of an inch is used as a pixel size, capped at MDIFEL's size
        ' less 20 and then scaled down. Example: A4 portrait 827 x 1169 in a 1024 x 768 MDIFEL is
        ' capped to 827 x 748, giving a 645 x 598 dialog.
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            tmp1 = PrintDocument1.DefaultPageSettings.PaperSize.Width
            tmp2 = PrintDocument1.DefaultPageSettings.PaperSize.Height
            If tmp1 >= MDIFEL.Width - 20 Then tmp1 = MDIFEL.Width - 20
            If tmp2 >= MDIFEL.Height - 20 Then tmp2 = MDIFEL.Height - 20
            PrintPreviewDialog1.Size = New System.Drawing.Size(tmp1 * 0.78, tmp2 * 0.8)
        Else
            ' Landscape swaps the two sides before capping and uses slightly different scale
            ' factors.
            tmp2 = PrintDocument1.DefaultPageSettings.PaperSize.Width
            tmp1 = PrintDocument1.DefaultPageSettings.PaperSize.Height
            If tmp1 >= MDIFEL.Width - 20 Then tmp1 = MDIFEL.Width - 20
            If tmp2 >= MDIFEL.Height - 20 Then tmp2 = MDIFEL.Height - 20
            PrintPreviewDialog1.Size = New System.Drawing.Size(tmp1 * 0.75, tmp2 * 0.82)
        End If
        PrintPreviewDialog1.PrintPreviewControl.AutoZoom = True
        PrintPreviewDialog1.PrintPreviewControl.AutoSize = True
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click

        '--- プリンタが選択されたらそのプリンタに印刷する
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A preview leaves its own controller on the document (Mono), which would print to
            ' the preview again instead of the printer.
            PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
            ' Print raises PrintPage once per page. The last page sets CurrentPage back to 0, so
            ' the next preview or print starts at row 1.
            PrintDocument1.Print()
        End If

    End Sub

    ''' <summary>
    ''' When TopClick is 1, this scroll only changes TopClick to 3 and skips the row check; any
    ''' other value keeps the selected row in range.
    ''' </summary>
    Private Sub MSHFlexGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Scroll

        If TopClick = 1 Then
            TopClick = 3
        Else
            ScrollCheck(MSHFlexGrid1)
        End If

    End Sub

    ''' <summary>
    ''' Keeps .Row within the 30-row window from TopRow to TopRow + 29. For example, with TopRow 40,
    ''' Row 75 becomes 69 and Row 35 becomes 40. The row is then passed with GridRow1 to
    ''' MSHFlexGrid_Hanten, and focus returns to Text1.
    ''' </summary>
    Private Sub ScrollCheck(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        With MsFlexGrid
            If .Row - .TopRow < 0 Then
                .Row = .TopRow
            ElseIf .Row - .TopRow > 29 Then
                .Row = .TopRow + 29
            End If
            MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow1)
            Text1.Focus()
        End With

    End Sub

End Class
