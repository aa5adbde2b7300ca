' Handles the buttons, menu items, grid scrolling and input events of a form with three grids, one
' per tab of SSTab1, whose column 1 holds numeric codes. Each grid has its own Save, Cancel and
' Add buttons. Indexes 0, 1 and 2 pick that grid's slot in the shared arrays fChange, GridRow,
' GridSort and TopClick, so the handlers for the second and third grids repeat the first with the
' index and controls swapped. Adding opens the shared UpdFrame panel with a proposed code in
' lblCode, and deleting acts on the selected tab's grid once Del_Check allows it. The page setup
' handler converts PrintDocument1 margins between units before and after its dialog.
Partial Friend Class Frm_Masta0
    Inherits System.Windows.Forms.Form

    '削除ボタン
    Private Sub TSMenuItemDel_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles TSMenuItemDel.Click
        Dim strMsgText As String, no_err As Short, strSQL As String
        Dim X As Integer, i As Integer, CheckFlg As Boolean
        ' Del_Check decides the path. 0 lets the delete go ahead after a question, 1 to 3 each
        ' give a blocking message naming the code in column 1 of the current row of grid 1, 2 or
        ' 3, and any other value leaves without a message.
        Dim scolse_err As Integer = Del_Check()
        Select Case scolse_err
            Case 0
                ' The question quotes column 1 of the current row of the grid on the selected tab.
                Select Case SSTab1.SelectedIndex()
                    Case 0
                        strMsgText = "コード[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1) & " ]のデータを削除します。よろしいですか？"
                    Case 1
                        strMsgText = "コード[ " & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 1) & " ]のデータを削除します。よろしいですか？"
                    Case 2
                        strMsgText = "コード[ " & MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 1) & " ]のデータを削除します。よろしいですか？"
                End Select
                ' Yes is the default button here, unlike the Save and Cancel questions, where No
                ' is the default.
                If MessageBox.Show(strMsgText, "削除", MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ' Touroku receives 3 and this click's event args. Afterwards GridRow for the
                    ' selected tab is reset to 0, and that tab's grid is disabled when fewer than
                    ' 2 rows remain, since data rows start at row 1.
                    Touroku(3, e)           'DB削除
                    GridRow(SSTab1.SelectedIndex) = 0
                    Select Case SSTab1.SelectedIndex
                        Case 0
                            If MSHFlexGrid1.Rows < 2 Then
                                MSHFlexGrid1.Enabled = False
                            End If
                        Case 1
                            If MSHFlexGrid2.Rows < 2 Then
                                MSHFlexGrid2.Enabled = False
                            End If
                        Case 2
                            If MSHFlexGrid3.Rows < 2 Then
                                MSHFlexGrid3.Enabled = False
                            End If
                    End Select
                End If
                ' Cleared so the check at the end shows no error box after a delete that was
                ' confirmed or declined.
                strMsgText = Nothing
            Case 1
                ' Case 1 quotes grid 1 together with the myStep2 text; cases 2 and 3 quote grids 2
                ' and 3.
                strMsgText = "コード[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1) & " ]には〔" & myStep2 & _
                "〕が連結されているため" & vbCrLf & _
                "削除できません。(E210)"
            Case 2
                strMsgText = "コード[ " & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 1) & " ]には小分類が割当てられているため" & vbCrLf & _
                             "削除できません。(E211)"
            Case 3
                strMsgText = "コード[ " & MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 1) & " ]には小分類が割当てられているため" & vbCrLf & _
                             "削除できません。(E212)"
            Case Else
                Exit Sub
        End Select
        ' Only the blocking cases 1 to 3 reach this point with a message.
        If strMsgText <> Nothing Then
            MessageBox.Show(strMsgText, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    'タイトルバーmove処理
    Private Sub UpdFrame_MouseMove(ByVal sender As System.Object, _
                               ByVal e As System.Windows.Forms.MouseEventArgs) _
                               Handles UpdFrame.MouseMove, lblCode.MouseMove, Label1.MouseMove, Label2.MouseMove, Label3.MouseMove, Label4.MouseMove, UpdShape.MouseMove
        ' A left-button drag on the panel, its labels or its shape first releases the mouse
        ' capture. Sending WM_NCLBUTTONDOWN with hit-test 2 (HTCAPTION) to UpdFrame then makes
        ' Windows move it as if its title bar were dragged.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ReleaseCapture()
            SendMessage(UpdFrame.Handle, WM_NCLBUTTONDOWN, 2, 0&)
        End If
    End Sub
    '保存 their one Button
    Private Sub SaveButton0_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles SaveButton0.Click
        ' The grid and buttons are disabled while the question is open. After Yes, Save and Cancel
        ' stay disabled until the next edit; after No they come back. The grid is re-enabled
        ' either way. A failed save (E208) keeps fChange, so leaving or closing asks again.
        MSHFlexGrid1.Enabled = False
        SaveButton0.Enabled = False
        CancellButton0.Enabled = False
        ' Button2 makes No the default, so pressing Enter declines the save.
        If MessageBox.Show("データを保存します。よろしいですか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' Hozon receives the tab index; that tab's change flag is cleared only when it returns
            ' True.
            If Hozon(0) Then fChange(0) = False
        Else
            SaveButton0.Enabled = True
            CancellButton0.Enabled = True
        End If
        MSHFlexGrid1.Enabled = True
        Text1.Focus()
    End Sub
    '保存 their two Button
    Private Sub SaveButton1_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles SaveButton1.Click
        ' Same flow as SaveButton0_Click for the second grid, with index 1 for Hozon and fChange.
        MSHFlexGrid2.Enabled = False
        SaveButton1.Enabled = False
        CancellButton1.Enabled = False
        If MessageBox.Show("データを保存します。よろしいですか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If Hozon(1) Then fChange(1) = False
        Else
            SaveButton1.Enabled = True
            CancellButton1.Enabled = True
        End If
        MSHFlexGrid2.Enabled = True
        Text1.Focus()
    End Sub
    '保存 their three Button
    Private Sub SaveButton2_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles SaveButton2.Click
        ' Same flow as SaveButton0_Click for the third grid, with index 2.
        MSHFlexGrid3.Enabled = False
        SaveButton2.Enabled = False
        CancellButton2.Enabled = False
        If MessageBox.Show("データを保存します。よろしいですか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If Hozon(2) Then fChange(2) = False
        Else
            SaveButton2.Enabled = True
            CancellButton2.Enabled = True
        End If
        MSHFlexGrid3.Enabled = True
        Text1.Focus()
    End Sub
    ''' <summary>
    ''' Every Save, Add and Cancel button forwards key presses to CtrlButton_Down only while Ctrl is
    ''' held; other keys keep the button's normal handling.
    ''' </summary>
    Private Sub SaveButton0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SaveButton0.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub
    Private Sub SaveButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SaveButton1.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub
    Private Sub SaveButton2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SaveButton2.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub
    'ｷｬﾝｾﾙ their one Button
    Private Sub CancellButton0_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles CancellButton0.Click
        ' The grid and both buttons are disabled while the question is open. No brings the buttons
        ' back, Yes leaves them disabled, and the grid is re-enabled either way.
        MSHFlexGrid1.Enabled = False
        SaveButton0.Enabled = False
        CancellButton0.Enabled = False
        ' No is the default, so pressing Enter keeps the changes.
        If MessageBox.Show("変更した内容をｷｬﾝｾﾙしますか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' On Yes, MSHFlexGrid_Hanten is called with row 0 and the remembered row GridRow(0).
            ' Set_Grid1 and MCheckMove run next, and only then is the change flag for tab 0
            ' cleared.
            MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
            Set_Grid1()
            MCheckMove(MSHFlexGrid1)
            fChange(0) = False
        Else
            SaveButton0.Enabled = True
            CancellButton0.Enabled = True
        End If
        MSHFlexGrid1.Enabled = True
        Text1.Focus()
    End Sub
    'ｷｬﾝｾﾙ their two Button
    Private Sub CancellButton1_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles CancellButton1.Click
        ' Same flow as CancellButton0_Click for the second grid, with Set_Grid2 and slot 1.
        MSHFlexGrid2.Enabled = False
        SaveButton1.Enabled = False
        CancellButton1.Enabled = False
        If MessageBox.Show("変更した内容をｷｬﾝｾﾙしますか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
            Set_Grid2()
            MCheckMove(MSHFlexGrid2)
            fChange(1) = False
        Else
            SaveButton1.Enabled = True
            CancellButton1.Enabled = True
        End If
        MSHFlexGrid2.Enabled = True
        Text1.Focus()
    End Sub
    'ｷｬﾝｾﾙ their three Button
    Private Sub CancellButton2_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles CancellButton2.Click
        ' Same flow as CancellButton0_Click for the third grid, with Set_Grid3 and slot 2.
        MSHFlexGrid3.Enabled = False
        SaveButton2.Enabled = False
        CancellButton2.Enabled = False
        If MessageBox.Show("変更した内容をｷｬﾝｾﾙしますか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow(2))
            Set_Grid3()
            MCheckMove(MSHFlexGrid3)
            fChange(2) = False
        Else
            SaveButton2.Enabled = True
            CancellButton2.Enabled = True
        End If
        MSHFlexGrid3.Enabled = True
        Text1.Focus()
    End Sub
    '追加 their one Button
    Private Sub AddButton0_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles AddButton0.Click
        Dim i As Integer, AddOk As Boolean, X As Integer
        ' The grid is hidden while column 1 becomes current. When TopRow is above 0 it is also
        ' sorted ascending and GridSort(0) is set to 2, so the code scan below sees the codes in
        ' order.
        With MSHFlexGrid1
            .Visible = False
            .Col = 1
            If .TopRow > 0 Then
                .Sort = 1
                GridSort(0) = 2
            End If
            .Visible = True
        End With
        ' Rows includes row 0, which the code scan skips. At MaxCount rows or more the add is
        ' refused with E213.
        If MSHFlexGrid1.Rows < MaxCount Then
            i = 1
            ' The fallback is the row count as a three-digit code. The loop also yields this when
            ' no gap is found, because for i = Rows the inner loop has no rows to check.
            lblCode.Text = MSHFlexGrid1.Rows.ToString("00#")
            ' Finds the smallest code i not present in rows i onward. With rows 1 to 3 holding 1,
            ' 2 and 4 (Rows = 4), i = 1 matches row 1 and i = 2 matches row 2. For i = 3 only 4 is
            ' left in row 3, so lblCode becomes "003". Starting the inner scan at row i relies on
            ' distinct ascending codes, where codes 1 to i-1 already fill rows 1 to i-1.
            For i = 1 To MSHFlexGrid1.Rows
                AddOk = False
                For X = i To MSHFlexGrid1.Rows - 1
                    If i = Val(MSHFlexGrid1.TextMatrix(X, 1)) Then
                        AddOk = True
                        Exit For
                    End If
                Next
                If AddOk = False Then
                    ' "00#" pads to at least three digits: 3 gives "003", 12 gives "012".
                    lblCode.Text = i.ToString("00#")
                    Exit For
                End If
            Next
            ' The grid and Add button are disabled, and the shared UpdFrame panel is raised,
            ' emptied and captioned 登録 for a new entry. The same panel and text boxes serve all
            ' three tabs.
            MSHFlexGrid1.Enabled = False
            AddButton0.Enabled = False
            UpdFrame.BringToFront()
            UpdFrame.Visible = True
            Txt_name.Text = Nothing
            Txt_kana.Text = Nothing
            UpButton.Text = "登録"
            Txt_name.Focus()
        Else
            Dim strMsgText As String = myStep1 & "の件数が最大値を超えるため追加できません。(E213)"
            MessageBox.Show(strMsgText, "追加ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    '追加 their two Button
    Private Sub AddButton1_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles AddButton1.Click
        Dim i As Integer, AddOk As Boolean, X As Integer
        ' Same code search as AddButton0_Click on the second grid, with GridSort(1), myStep2 and
        ' E214.
        With MSHFlexGrid2
            .Visible = False
            .Col = 1
            If .TopRow > 0 Then
                .Sort = 1
                GridSort(1) = 2
            End If
            .Visible = True
        End With
        If MSHFlexGrid2.Rows < MaxCount Then
            i = 1
            lblCode.Text = MSHFlexGrid2.Rows.ToString("00#")
            For i = 1 To MSHFlexGrid2.Rows
                AddOk = False
                For X = i To MSHFlexGrid2.Rows - 1
                    If i = Val(MSHFlexGrid2.TextMatrix(X, 1)) Then
                        AddOk = True
                        Exit For
                    End If
                Next
                If AddOk = False Then
                    lblCode.Text = i.ToString("00#")
                    Exit For
                End If
            Next
            MSHFlexGrid2.Enabled = False
            AddButton1.Enabled = False
            UpdFrame.BringToFront()
            UpdFrame.Visible = True
            Txt_name.Text = Nothing
            Txt_kana.Text = Nothing
            UpButton.Text = "登録"
            Txt_name.Focus()
        Else
            Dim strMsgText As String = myStep2 & "の件数が最大値を超えるため追加できません。(E214)"
            MessageBox.Show(strMsgText, "追加ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    '追加 their three Button
    Private Sub AddButton2_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles AddButton2.Click
        Dim i As Integer, AddOk As Boolean, X As Integer
        ' Same code search as AddButton0_Click on the third grid, with GridSort(2), myStep3 and
        ' E215.
        With MSHFlexGrid3
            .Visible = False
            .Col = 1
            If .TopRow > 0 Then
                .Sort = 1
                GridSort(2) = 2
            End If
            .Visible = True
        End With
        If MSHFlexGrid3.Rows < MaxCount Then
            i = 1
            lblCode.Text = MSHFlexGrid3.Rows.ToString("00#")
            For i = 1 To MSHFlexGrid3.Rows
                AddOk = False
                For X = i To MSHFlexGrid3.Rows - 1
                    If i = Val(MSHFlexGrid3.TextMatrix(X, 1)) Then
                        AddOk = True
                        Exit For
                    End If
                Next
                If AddOk = False Then
                    lblCode.Text = i.ToString("00#")
                    Exit For
                End If
            Next
            MSHFlexGrid3.Enabled = False
            AddButton2.Enabled = False
            UpdFrame.BringToFront()
            UpdFrame.Visible = True
            Txt_name.Text = Nothing
            Txt_kana.Text = Nothing
            UpButton.Text = "登録"
            Txt_name.Focus()
        Else
            Dim strMsgText As String = myStep3 & "の件数が最大値を超えるため追加できません。(E215)"
            MessageBox.Show(strMsgText, "追加ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub AddButton0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AddButton0.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub
    Private Sub AddButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AddButton1.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub
    Private Sub AddButton2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AddButton2.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub
    Private Sub CancellButton0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CancellButton0.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub
    Private Sub CancellButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CancellButton1.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub
    Private Sub CancellButton2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CancellButton2.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub
    Private Sub Txt_name_TextChanged(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles Txt_name.TextChanged
        ' Emptying the name also empties the reading, so readings appended by
        ' clsFurigana_Converted start over with the next name.
        If Len(Txt_name.Text) = 0 Then
            Txt_kana.Text = ""
        End If
    End Sub
    Private Sub clsFurigana_Converted(ByVal sender As Object, ByVal e As FELedger.IMEComp.ConvertedEventArgs) Handles clsTxt_nameFuri.Converted
        ' Each converted reading is appended to Txt_kana only when all its characters are narrow;
        ' a reading containing any wide character is dropped whole.
        If IsNarrow(e.FuriganaString) = True Then
            Txt_kana.Text = Txt_kana.Text & e.FuriganaString
        End If
    End Sub
    '半角判断関数
    Private Function IsNarrow(ByVal s As String) As Boolean
        ' Returns True for an empty string. A character counts as wide when Asc, which works on
        ' the system's ANSI code page, gives a value below 0 or above 255, and the first such
        ' character ends the scan.
        Dim i As Integer, sAsc As Integer
        IsNarrow = True
        For i = 1 To Len(s)
            sAsc = Asc(Mid(s, i, 1))
            '全角
            If sAsc < 0 Or sAsc > 255 Then
                IsNarrow = False
                Exit For
            End If
        Next
    End Function
    Private Sub MSHFlexGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Scroll
        ' When TopClick for this tab is 1, this scroll event is swallowed. The flag moves to 3,
        ' and neither the row clamp nor MCheckMove runs.
        If TopClick(0) = 1 Then
            TopClick(0) = 3
            Exit Sub
        End If
        ' Otherwise the current row is pulled back into view before MCheckMove sees the grid.
        ScrollCheck(MSHFlexGrid1)
        MCheckMove(MSHFlexGrid1)
    End Sub
    Private Sub MSHFlexGrid2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid2.Scroll
        If TopClick(1) = 1 Then
            TopClick(1) = 3
            Exit Sub
        End If
        ScrollCheck(MSHFlexGrid2)
        MCheckMove(MSHFlexGrid2)
    End Sub
    Private Sub MSHFlexGrid3_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid3.Scroll
        If TopClick(2) = 1 Then
            TopClick(2) = 3
            Exit Sub
        End If
        ScrollCheck(MSHFlexGrid3)
        MCheckMove(MSHFlexGrid3)
    End Sub
    '所属をｸﾘｯｸする
    Private Sub ScrollCheck(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        With MsFlexGrid
            ' Keeps the current row within the 19 rows from TopRow to TopRow + 18. With TopRow =
            ' 20, a current row of 45 becomes 38 and a row of 5 becomes 20.
            If (.Row - .TopRow) < 0 Then
                .Row = .TopRow
            ElseIf (.Row - .TopRow) > 18 Then
                .Row = .TopRow + 18
            End If
            ' Receives the clamped row. The remembered row is taken from the selected tab's
            ' GridRow slot, not from the grid passed in.
            MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow(SSTab1.SelectedIndex))
        End With
    End Sub
    ''' <summary>
    ''' Menu commands are passed to MDIFEL._ToolStrip_Select by number: 9 for new, 10 for open and
    ''' 12 for close.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        '新規 
        MDIFEL._ToolStrip_Select(9)
    End Sub
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        '開く 
        MDIFEL._ToolStrip_Select(10)
    End Sub
    Private Sub CloseAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAsToolStripMenuItem.Click
        '閉じる() 
        MDIFEL._ToolStrip_Select(12)
    End Sub
    ''' <summary>
    ''' Exit closes MDIFEL itself, not just this form.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        '終了 
        MDIFEL.Close()
    End Sub
    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click
        ' PageSettings margins are in hundredths of an inch. Multiplying by 0.254 stores them in
        ' PriMarg as millimetres, so 100 (one inch) becomes 25.4.
        PriMarg.Landscape = PrintDocument1.DefaultPageSettings.Landscape
        PriMarg.Left = (0.254F * PrintDocument1.DefaultPageSettings.Margins.Left)
        PriMarg.Top = (0.254F * PrintDocument1.DefaultPageSettings.Margins.Top)
        PriMarg.Bottom = (0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom)
        PriMarg.Right = (0.254F * PrintDocument1.DefaultPageSettings.Margins.Right)

        Dim printSetDlg As New PageSetupDialog
        ' The dialog takes its page settings from PrintDocument1. Each stored millimetre value is
        ' assigned times 10, so a 25.4 mm margin becomes 254.
        printSetDlg.Document = PrintDocument1
        printSetDlg.PageSettings.Landscape = PriMarg.Landscape
        printSetDlg.PageSettings.Margins.Left = PriMarg.Left * 10
        printSetDlg.PageSettings.Margins.Top = PriMarg.Top * 10
        printSetDlg.PageSettings.Margins.Right = PriMarg.Right * 10
        printSetDlg.PageSettings.Margins.Bottom = PriMarg.Bottom * 10

        ' On OK the chosen settings stay in place, the margins are written to the console, and the
        ' print preview handler runs with the same sender and args.
        If printSetDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Console.WriteLine(printSetDlg.PageSettings.Margins)
            PrintPreviewToolStripMenuItem_Click(sender, e)
        Else
            ' On cancel, each saved millimetre value is divided by 0.254 to give hundredths of an
            ' inch again, undoing the times-10 values set before the dialog; 25.4 returns to 100.
            PrintDocument1.DefaultPageSettings.Landscape = PriMarg.Landscape
            PrintDocument1.DefaultPageSettings.Margins.Left = PriMarg.Left / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Top = PriMarg.Top / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Bottom = PriMarg.Bottom / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Right = PriMarg.Right / 0.254F
        End If
    End Sub
End Class
