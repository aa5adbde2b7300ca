' Shows the item assignments of the category selected in the combos in two grids and handles the
' keys and buttons around them. Set_Form reads one of two assignment tables, chosen by Option1,
' and splits its rows between MSHFlexGrid2 and MSHFlexGrid3. It then highlights a remembered row
' through MSHFlexGrid_Hanten. Remembered rows live in GridRow2 and GridRow3, indexed 0 when
' Option1 is checked and 1 otherwise. Arrow keys and the mouse wheel move that highlight through
' EditKeyCode, and Ctrl shortcuts from any control go through CtrlButton_Down. An enabled
' SaveButton marks unsaved changes, which category changes, Cancel and Save each respect before
' reloading.
Partial Friend Class Frm_KAlloc
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Read only when Combo2's category changes: Set_Form reloads the grids there only if this is
	''' True.
	''' </summary>
	Private ClickFlg As Boolean

#Region " 画面Load時処理   Private Sub Frm_KAlloc_Load(...."
	
	'  |★|	【 分類選択変更→Form設定 】
	'	   ------------------------------------------------------------------------
	Private Sub Set_Form()
		' ----------------------------------------
		Dim alloc_flg As Short	 '<- 設備:0  設置場所:1
		Dim aln_adr As Integer
		Dim typ_adr As Integer
		Dim ks_item_ss As String
		Dim ks_item_vv As String
		Dim ksCmd_SQL As String
		Dim zr As Short
		' ----------------------------------------
		Dim DA_ks As New OleDb.OleDbDataAdapter
		Dim DT_ks As New DataTable
		Dim OCMDks As OleDb.OleDbCommand	'<-Command
		ks_item_ss = Nothing : ks_item_vv = Nothing
		' --------------------
		MSHFlexGrid2.Rows = 1
		MSHFlexGrid3.Rows = 1
		' The command comes from the shared oConn connection and is disposed on both exits, the
		' early empty-result return and the normal end.
		OCMDks = oConn.CreateCommand
		' ----------------------------------------
		Try
			' 名称取得
			If Option1.Checked = True Then
				' OleDb binds ? placeholders by position, so the single value added below fills
				' this placeholder whatever name it is given.
				OCMDks.CommandText = "SELECT 設備項目割当.* From 設備項目割当" & Space(1) & _
									   "WHERE 設備項目割当.分類コード= ?" & Space(1) & _
									   "ORDER BY 設備項目割当.順番"
			Else
				OCMDks.CommandText = "SELECT 機器項目割当.* From 機器項目割当" & Space(1) & _
									   "WHERE 機器項目割当.分類コード= ?" & Space(1) & _
									   "ORDER BY 機器項目割当.順番"
			End If
			' The category comes from Combo1.Text, which the two selection handlers keep in step
			' with Combo2.
			OCMDks.Parameters.AddWithValue("?", Combo1.Text)
			DA_ks.SelectCommand = OCMDks
			DA_ks.Fill(DT_ks)
			' The grids were already cut back to the header row above, so an empty category leaves
			' both lists empty, and both count labels show 0. Focus is not touched on this path.
			If DT_ks.Rows.Count = 0 Then
				lblGrid2.Text = "( 0 件 )" : lblGrid3.Text = "( 0 件 )"
				DT_ks.Dispose() : DA_ks.Dispose()
				OCMDks.Dispose()
				Exit Sub
			End If
			' Both grids stay hidden while rows are appended cell by cell, and they are made
			' visible again both after the loop and in the Catch block.
			MSHFlexGrid2.Visible = False
			MSHFlexGrid3.Visible = False
			For zr = 0 To DT_ks.Rows.Count - 1
				' Field 5 picks the grid: a value of 3 or 4 sends the row to MSHFlexGrid3, and any
				' other value, for example 1, sends it to MSHFlexGrid2.
				If DT_ks.Rows(zr).Item(5) <> 3 And DT_ks.Rows(zr).Item(5) <> 4 Then
					With MSHFlexGrid2
						alloc_flg = 0
						' Each table row appends one grid row and makes it current, so the
						' .Col/.Text pairs that follow write into it.
						.Rows = .Rows + 1 : .Row = .Rows - 1
						' Column 1 gets field 6, which is the sort key applied after loading;
						' column 2 gets field 1, which is also the lookup key passed to
						' Komoku_Kensaku.
						.Col = 1 : .Text = DT_ks.Rows(zr).Item(6)
						.Col = 2 : .Text = DT_ks.Rows(zr).Item(1)
						.Col = 3 : .Text = DT_ks.Rows(zr).Item(2)
						'-> 項目情報
						ksCmd_SQL = DT_ks.Rows(zr).Item(1)
						' Columns 4 to 9 are filled only when the lookup returns True, using the
						' row's field 4 and the values the call produced; otherwise those cells
						' stay empty.
						If Komoku_Kensaku(ksCmd_SQL, ks_item_ss, ks_item_vv, aln_adr, typ_adr) = True Then
							.Col = 4 : .Text = DT_ks.Rows(zr).Item(4)
							.Col = 5 : .Text = ks_item_ss
							.Col = 6 : .Text = ks_item_vv
							.Col = 7
							' Alignment codes 0 to 2 become labels, and any other code leaves
							' column 7 blank.
							Select Case aln_adr
								Case 0 : .Text = "左揃え"
								Case 1 : .Text = "右揃え"
								Case 2 : .Text = "中央揃え"
								Case Else : .Text = Nothing
							End Select
							.Col = 8
							' Type codes 1 to 10 become labels with no fallback, while column 9
							' always stores the raw code; for example, 2 gives 数値型 in column 8 and
							' 2 in column 9, but 11 leaves column 8 empty.
							Select Case typ_adr
								Case 1 : .Text = "テキスト型"
								Case 2 : .Text = "数値型"
								Case 3 : .Text = "ファイル型"
								Case 4 : .Text = "画像型"
								Case 5 : .Text = "年月日"
								Case 6 : .Text = "年月"
								Case 7 : .Text = "月日"
								Case 8 : .Text = "時分秒"
								Case 9 : .Text = "時分"
								Case 10 : .Text = "分秒"
							End Select
							.Col = 9 : .Text = typ_adr
						End If
					End With
				Else
					' Same column layout and lookup as the MSHFlexGrid2 branch, written to the
					' other grid.
					With MSHFlexGrid3
						alloc_flg = 1
						.Rows = .Rows + 1 : .Row = .Rows - 1
						.Col = 1 : .Text = DT_ks.Rows(zr).Item(6)
						.Col = 2 : .Text = DT_ks.Rows(zr).Item(1)
						.Col = 3 : .Text = DT_ks.Rows(zr).Item(2)
						'-> 項目情報
						ksCmd_SQL = DT_ks.Rows(zr).Item(1)
						If Komoku_Kensaku(ksCmd_SQL, ks_item_ss, ks_item_vv, aln_adr, typ_adr) = True Then
							.Col = 4 : .Text = DT_ks.Rows(zr).Item(4)
							.Col = 5 : .Text = ks_item_ss
							.Col = 6 : .Text = ks_item_vv
							.Col = 7
							Select Case aln_adr
								Case 0 : .Text = "左揃え"
								Case 1 : .Text = "右揃え"
								Case 2 : .Text = "中央揃え"
								Case Else : .Text = Nothing
							End Select
							.Col = 8
							Select Case typ_adr
								Case 1 : .Text = "テキスト型"
								Case 2 : .Text = "数値型"
								Case 3 : .Text = "ファイル型"
								Case 4 : .Text = "画像型"
								Case 5 : .Text = "年月日"
								Case 6 : .Text = "年月"
								Case 7 : .Text = "月日"
								Case 8 : .Text = "時分秒"
								Case 9 : .Text = "時分"
								Case 10 : .Text = "分秒"
							End Select
							.Col = 9 : .Text = typ_adr
						End If
					End With
				End If
			Next
			MSHFlexGrid2.Visible = True
			MSHFlexGrid3.Visible = True
		Catch ex As Exception
			' Visibility is restored before the message, so the grids show whatever rows were
			' filled before the error.
			MSHFlexGrid2.Visible = True
			MSHFlexGrid3.Visible = True
			Dim msg As String
			msg = "内部処理ｴﾗｰが発生しました。(E504)" & vbNewLine & ex.Message
			MessageBox.Show(msg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
		' ----------------------------------------
		DT_ks.Dispose()
		DA_ks.Dispose()
		OCMDks.Dispose()
		' ----------------------------------------
		' Grid
		With MSHFlexGrid2
			' Rows > 1 means at least one data row under the header.
			If .Rows > 1 Then
				.Visible = False
				' --------------------
				.FixedRows = 1
				' Sort = 1 sorts the rows on column 1, the field 6 value, and TopRow = 1 scrolls
				' back to the first data row.
				.Col = 1 : .Sort = 1 : .TopRow = 1
				' The scroll bar appears only from 8 rows, which is 7 data rows, matching the 7
				' visible rows EditKeyCode is given for this grid; 5 data rows (Rows = 6) show no
				' scroll bar.
				If .Rows < 8 Then : .ScrollBars = 0
				Else : .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
				End If
				.Visible = True
				' --------------------
				lblGrid2.Text = "( " & (.Rows - 1) & " 件" & " )"
			Else
				lblGrid2.Text = "( 0 件 )"
			End If
		End With
		With MSHFlexGrid3
			If .Rows > 1 Then
				.Visible = False
				' --------------------
				.FixedRows = 1
				.Col = 1 : .Sort = 1 : .TopRow = 1
				' For this grid the threshold is 4 rows, matching the 3 visible rows used when
				' navigating it.
				If .Rows < 4 Then : .ScrollBars = 0
				Else : .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
				End If
				.Visible = True
				' --------------------
				lblGrid3.Text = "( " & (.Rows - 1) & " 件" & " )"
			Else
				lblGrid3.Text = "( 0 件 )"
			End If
		End With
		' ----------------------------------------
		If MSHFlexGrid2.Rows > 1 Then
			If Option1.Checked = True Then
				MSHFlexGrid_Hanten(MSHFlexGrid2, GridRow2(0), 0) '<-MsFlexGrid, GridRow, HiVw
			Else
				MSHFlexGrid_Hanten(MSHFlexGrid2, GridRow2(1), 0) '<-MsFlexGrid, GridRow, HiVw
			End If
			TextBox2.Focus()
		ElseIf MSHFlexGrid3.Rows > 1 Then
			If Option1.Checked = True Then
				MSHFlexGrid_Hanten(MSHFlexGrid3, GridRow3(0), 0) '<-MsFlexGrid, GridRow, HiVw
			Else
				MSHFlexGrid_Hanten(MSHFlexGrid3, GridRow3(1), 0) '<-MsFlexGrid, GridRow, HiVw
			End If
			TextBox3.Focus()
		Else
			TextBox1.Focus()
		End If
	End Sub

	
#End Region	 ' ◇◇ 画面Load時処理 ◇◇
#Region " ｺｰﾄﾞサーチ関連              Private...."
	
	
#Region "  ｷｭｰ操作                     Private Sub AddListB_KeyDown(...."
	'  |■|	[キー操作]
	'	   ファンクションキー [Ctrl]+ｷｰ操作
	'	   ------------------------------------------------------------------------
	Private Sub CtrlButton_Down(ByVal e As KeyEventArgs)
		' Ctrl+A always calls AddListB_Click, which does its own selection check; Ctrl+W and
		' Ctrl+Q act only while their buttons are enabled, so the shortcuts follow the same
		' pending-change state as the buttons.
		Select Case e.KeyCode
			Case Keys.A
				AddListB_Click(AddListB, e)
			Case Keys.W
				If SaveButton.Enabled = True Then SaveButton_Click(SaveButton, e)
			Case Keys.Q
				If CancellButton.Enabled = True Then CancellButton_Click(CancellButton, e)
			Case Else
		End Select
	End Sub
	''' <summary>
	''' The KeyDown handlers of the buttons, combos and options forward Ctrl combinations here, so
	''' the shortcuts work wherever focus is.
	''' </summary>
	Private Sub AddListB_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles AddListB.KeyDown
		If e.Control = True Then CtrlButton_Down(e)
	End Sub
	
#End Region	 ' ◇◇ キー操作 ◇◇

#Region "  【 取消し 】               Private Sub CancellButton_Click(...."
	
	'  |☆|	【 [Cancel] データ→画面     】
	Private Sub CancellButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancellButton.Click
		' The default button is No, so pressing Enter keeps the edits.
		If MessageBox.Show("変更した内容をｷｬﾝｾﾙしますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbYes Then
			' --------------------
			GridRow2(0) = 0 : GridRow2(1) = 0
			GridRow3(0) = 0 : GridRow3(1) = 0
			' Rereading from the database discards unsaved edits; the buttons are then disabled
			' because nothing is pending.
			Set_Form()
			' --------------------
			SaveButton.Enabled = False : CancellButton.Enabled = False
		End If
	End Sub
	
	Private Sub CancellButton_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CancellButton.KeyDown
		If e.Control = True Then CtrlButton_Down(e)
	End Sub

#End Region	 ' ◆◆ 取消し ◆◆
#Region "  ｺﾝﾎﾞ操作                    Private Sub Combo1_KeyDown(...."
	
	Private Sub Combo_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles Combo1.KeyDown, Combo2.KeyDown
		If e.Control = True Then CtrlButton_Down(e)
	End Sub
	
#End Region	 ' ◇◇ ｺﾝﾎﾞ操作 ◇◇
#Region "  ｵﾌﾟｼｮﾝﾎﾞﾀﾝ操作           Private Sub Option1_KeyDown(...."
	
	Private Sub Option_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Option1.KeyDown, Option2.KeyDown
		If e.Control = True Then CtrlButton_Down(e)
	End Sub
	
#End Region	 ' ◇◇ ｵﾌﾟｼｮﾝﾎﾞﾀﾝ操作 ◇◇
#Region "  分類選択変更→Form設定 ★          Private Sub Combo1_SelectedIndexChanged(...."
	
	' |○|	【 分類選択変更 全てのﾃｽﾄを更新 】
	'	   ------------------------------------------------------------------------
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		' The two combos mirror each other. Assigning an index the combo already has does not
		' raise SelectedIndexChanged again, so the two handlers do not loop. The grids still hold
		' Combo2's category, so Combo1 goes back to it while Combo2's handler offers to save them.
		Dim idx As Integer = Combo1.SelectedIndex
		' Trace with Combo2 at 2 and the user picking 5 in Combo1: idx is 5, Combo1 goes back to
		' 2, then Combo2 is set to 5, and its handler later sets Combo1 to 5 again.
		If idx >= 0 And Combo2.SelectedIndex >= 0 And Combo2.SelectedIndex < Combo1.Items.Count Then Combo1.SelectedIndex = Combo2.SelectedIndex
		Combo2.SelectedIndex = idx
	End Sub
	
	' |★|	【 分類選択変更 & 項目名表示の更新 】
	'	   ------------------------------------------------------------------------
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		Dim ms_str As String
		' ----------------------------------------
		If SaveButton.Enabled = True Then
			ms_str = Lbl_klist.Text & "は変更されています。" & vbNewLine & "保存しますか？"
			If MessageBox.Show(ms_str, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = vbYes Then
				If Option1.Checked = True Then '  <- 設備:0  設置場所:1
					HozonS()
				Else
					HozonK()
				End If
			Else '-> いいえ
				SaveButton.Enabled = False : CancellButton.Enabled = False
			End If
		End If
		' --------------------
		Combo1.SelectedIndex = Combo2.SelectedIndex
		' The remembered rows belong to the previous category, so they are reset before any
		' reload.
		GridRow2(0) = 0 : GridRow2(1) = 0
		GridRow3(0) = 0 : GridRow3(1) = 0
		MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1) '<-MsFlexGrid, GridRow, HiVw
		' Without ClickFlg, only the label below changes, and the grids keep the previous
		' category's rows.
		If ClickFlg = True Then Set_Form()
		Lbl_klist.Text = "【 " & Combo2.Text & " 】の項目リスト"
	End Sub
	
#End Region	 ' ◆◆ 分類選択変更→Form設定 ★ ◆◆
#Region "  項目追加  Private Sub AddListB_Click(...."
	
	'  |☆|	【 リスト選択された項目を追加する。】
	'  1.ID  :  追加する項目を記録する
	'  2.備考:  追加する時の区分を記録する:
	'           もし設備区分を記録するならば、備考Field ヘ 0 を記録  => 設備:0
	'           もし設置区分を記録するならば、備考Field ヘ 1 を記録  => 設置場所:1
	Private Sub AddListB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AddListB.Click
		' An item counts as selected only if the current cell of MSHFlexGrid1 has the back colour
		' compared here; otherwise a warning is shown and nothing is added.
		If System.Drawing.ColorTranslator.ToOle(MSHFlexGrid1.CellBackColor) <> &H8000000D Then
			MessageBox.Show("項目リストから" & vbNewLine & "項目を選択して下さい。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Exit Sub
		End If
		' ----------------------------------------
		AddFrameView()
	End Sub
	
#End Region
#Region "  データ保存                  Private Sub SaveButton_KeyDown(...."
	
	Private Sub SaveButton_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SaveButton.KeyDown
		If e.Control = True Then CtrlButton_Down(e)
	End Sub
	
#End Region	 ' ◇◇ データ保存 ◇◇
#Region "  TEXT-Key 操作               Private Sub TextBox1_KeyDown(...."
	
	''' <summary>
	''' Up/Left/PageUp and Down/Right/PageDown move the highlight in MSHFlexGrid1, treating 7 rows
	''' as visible. Enter calls AddFrameView directly, without the colour check that AddListB_Click
	''' makes.
	''' </summary>
	Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown
		Select Case e.KeyCode
			Case Keys.Up, Keys.Left, Keys.PageUp
				EditKeyCode(MSHFlexGrid1, GridRow1, 0, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			Case Keys.Down, Keys.Right, Keys.PageDown
				EditKeyCode(MSHFlexGrid1, GridRow1, 1, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			Case Keys.Enter ' ☆項目検索
				AddFrameView()
			Case Else
				If e.Control = True Then CtrlButton_Down(e)   '★
		End Select
	End Sub
	
	Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox2.KeyDown
		' Ctrl+Up and Ctrl+Down go to the menu handlers and leave at once, so the same key does
		' not also move the highlight below.
		If e.Control = True Then
			Select Case e.KeyCode
				Case Keys.Up : TSMenuUp_Click(sender, e) : Exit Sub
				Case Keys.Down : TSMenuDwn_Click(sender, e) : Exit Sub
				Case Else
			End Select
		End If
		' --------------------
		Select Case e.KeyCode
			' Plain navigation keys move the MSHFlexGrid2 highlight, using the remembered-row slot
			' that matches the current option.
			Case Keys.Up, Keys.Left, Keys.PageUp
				If Option1.Checked = True Then
					EditKeyCode(MSHFlexGrid2, GridRow2(0), 0, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
				Else
					EditKeyCode(MSHFlexGrid2, GridRow2(1), 0, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
				End If
			Case Keys.Down, Keys.Right, Keys.PageDown
				If Option1.Checked = True Then
					EditKeyCode(MSHFlexGrid2, GridRow2(0), 1, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
				Else
					EditKeyCode(MSHFlexGrid2, GridRow2(1), 1, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
				End If
			' Enter runs the same action as TSMenuUpd.
			Case Keys.Enter ' ☆項目検索
				TSMenuUpd_Click(TSMenuUpd, e)
			Case Else
				If e.Control = True Then CtrlButton_Down(e)
		End Select
	End Sub
	
	''' <summary>
	''' Same handling as TextBox2, but for MSHFlexGrid3 with 3 visible rows.
	''' </summary>
	Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox3.KeyDown
		If e.Control = True Then
			Select Case e.KeyCode
				Case Keys.Up : TSMenuUp_Click(sender, e) : Exit Sub
				Case Keys.Down : TSMenuDwn_Click(sender, e) : Exit Sub
				Case Else
			End Select
		End If
		' --------------------
		Select Case e.KeyCode
			Case Keys.Up, Keys.Left, Keys.PageUp
				If Option1.Checked = True Then
					EditKeyCode(MSHFlexGrid3, GridRow3(0), 0, 3) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
				Else
					EditKeyCode(MSHFlexGrid3, GridRow3(1), 0, 3) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
				End If
			Case Keys.Down, Keys.Right, Keys.PageDown
				If Option1.Checked = True Then
					EditKeyCode(MSHFlexGrid3, GridRow3(0), 1, 3) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
				Else
					EditKeyCode(MSHFlexGrid3, GridRow3(1), 1, 3) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
				End If
			Case Keys.Enter ' ☆項目検索
				TSMenuUpd_Click(TSMenuUpd, e)
			Case Else
				If e.Control = True Then CtrlButton_Down(e)
		End Select
	End Sub
	
	' |★|	【 KeyPress 操作 制限枠 】
	'	   ------------------------------------------------------------------------
	Private Sub TextBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress
		Dim code As Integer
		' ----------------------------------------
		code = Asc(eventArgs.KeyChar)
		code = 0
		' --------------------
		eventArgs.KeyChar = Chr(code)
		If code = 0 Then eventArgs.Handled = True
	End Sub
	
	' |★|	【 Scroll 操作 】
	'	   ------------------------------------------------------------------------
	Private Sub TextBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseWheel
		' A positive Delta moves up; zero or negative moves down.
		If e.Delta > 0 Then
			EditKeyCode(MSHFlexGrid1, GridRow1, 0, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
		Else
			EditKeyCode(MSHFlexGrid1, GridRow1, 1, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
		End If
	End Sub
	
	Private Sub TextBox2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox2.MouseWheel
		If e.Delta > 0 Then
			If Option1.Checked = True Then
				EditKeyCode(MSHFlexGrid2, GridRow2(0), 0, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			Else
				EditKeyCode(MSHFlexGrid2, GridRow2(1), 0, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			End If
		Else
			If Option1.Checked = True Then
				EditKeyCode(MSHFlexGrid2, GridRow2(0), 1, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			Else
				EditKeyCode(MSHFlexGrid2, GridRow2(1), 1, 7) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			End If
		End If
	End Sub
	
	Private Sub TextBox3_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox3.MouseWheel
		If e.Delta > 0 Then
			If Option1.Checked = True Then
				EditKeyCode(MSHFlexGrid3, GridRow3(0), 0, 3) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			Else
				EditKeyCode(MSHFlexGrid3, GridRow3(1), 0, 3) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			End If
		Else
			If Option1.Checked = True Then
				EditKeyCode(MSHFlexGrid3, GridRow3(0), 1, 3) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			Else
				EditKeyCode(MSHFlexGrid3, GridRow3(1), 1, 3) '<- MsFlexGrid, GridRow, KeyUpDn, viewRow
			End If
		End If
	End Sub
	''' <summary>
	''' Moves the current row one step with wraparound, keeps it within the viewRow rows shown, then
	''' re-highlights. Nothing happens unless there are at least two data rows (Rows &gt; 2).
	''' </summary>
	Private Sub EditKeyCode(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef GridRow As Integer, ByRef KeyUpDn As Short, ByRef viewRow As Short)
		With MsFlexGrid
			If KeyUpDn = 0 Then
				If .Rows > 2 Then
					' Stepping up scrolls one row when the new row is above TopRow. From the first
					' data row it wraps to the last; with Rows = 12 and viewRow = 7, Row becomes
					' 11 and TopRow 5, showing rows 5 to 11.
					If .Row > .FixedRows Then
						.Row = .Row - 1
						If .Row < .TopRow Then .TopRow = .TopRow - 1
					Else
						.Row = .Rows - 1
						If .Rows > viewRow Then .TopRow = .Rows - viewRow
					End If
					' GridRow is ByRef, so the caller's own slot, such as GridRow2(0), is what is
					' handed to MSHFlexGrid_Hanten.
					MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow) '<-MsFlexGrid, GridRow, hiRow
				End If
			Else
				If .Rows > 2 Then
					' Stepping down scrolls once the row passes TopRow + viewRow - 1; with TopRow
					' 1 and viewRow 7, moving to row 8 sets TopRow to 2. From the last row it
					' wraps to row 1 with TopRow 1.
					If .Row < .Rows - 1 Then
						.Row = .Row + 1
						If .Row > .TopRow + viewRow - 1 Then .TopRow = .TopRow + 1
					Else
						.Row = 1
						.TopRow = 1
					End If
					MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow) '<-MsFlexGrid, GridRow, hiRow
				End If
			End If
		End With
	End Sub
#End Region
#Region "  【 保存 】                  Private Sub SaveButton_Click(...."
	
	' |☆|	【 [Save] 画面→データ：処理	】
	Private Sub SaveButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SaveButton.Click
		' Both buttons are disabled before the prompt, so a second click or shortcut cannot start
		' another save while the dialog is open. Answering No, or a failed save, re-enables them.
		SaveButton.Enabled = False : CancellButton.Enabled = False
		' ----------------------------------------
		If MessageBox.Show("データを保存します。よろしいですか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbYes Then
			' A failed save re-enables both buttons so the user can retry; after a successful save
			' they stay disabled because nothing is pending.
			If Option1.Checked = True Then '  <- 設備:0  設置場所:1
				If HozonS() = False Then SaveButton.Enabled = True : CancellButton.Enabled = True
			Else
				If HozonK() = False Then SaveButton.Enabled = True : CancellButton.Enabled = True
			End If
		Else '-> いいえ
			SaveButton.Enabled = True : CancellButton.Enabled = True
		End If
	End Sub
#End Region	 ' ◇◇ 【 保存 】 ◇◇
	
#End Region	 ' ◇◇ 保存して終了 ★ ◇◇

End Class
