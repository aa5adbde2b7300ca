' Fills and drives the data-edit page's second grid, which lists the file-type items of the
' selected facility record (DataMode 0) or equipment record (DataMode 1) and previews the linked
' file of the selected row. Make_W1rsRec loads the item assignments, Set_Data2 turns the types 3
' and 4 among them into grid rows, and FlGrid2_On moves the highlight and hands the row's column-5
' path to PicView, which fills PictureBox1 through Image_View. Pic_Clear must run before each new
' preview so the previous image is disposed. The combo, info and update handlers share DataMode,
' Flex2Row and ClickFlg, and treat an enabled CancelB as meaning unsaved edits.
Option Strict Off
Option Explicit On
Partial Friend Class Frm_Setubi
	Inherits System.Windows.Forms.Form
	
	'データ編集ページのデータ一覧表示
	Private Sub Set_Data2(ByVal W1rs As DataTable)
		Dim Rs2 As DataTable
		
		Dim Adapter As System.Data.OleDb.OleDbDataAdapter
		Dim Com As System.Data.OleDb.OleDbCommand
		
		Dim n, r As Integer
		Dim buffer As String
		
		Adapter = New System.Data.OleDb.OleDbDataAdapter()
		buffer = vbNullString
		
		'新しいコマンドを作成する
		Com = oConn.CreateCommand()
		
		'レコードセットの作成（項目コード順）
		If DataMode = 0 Then
			' The same command object is reused for every listed row; only its parameters change
			' inside the loop.
			Com.CommandText = "SELECT * FROM 設備データ WHERE 施設コード=@scode AND 設備コード=@bcode AND 項目コード=@mcode AND 枝番=@eno ORDER BY 施設コード, 設備コード, 項目コード, 枝番"
		Else
			Com.CommandText = "SELECT * FROM 機器データ WHERE 施設コード=@scode AND 設備コード=@bcode AND 機器コード=@kcode AND 項目コード=@mcode AND 枝番=@eno ORDER BY 施設コード, 設備コード, 機器コード, 項目コード, 枝番"
		End If
		
		'1行のデーター表示
		r = 0
		For n = 0 To W1rs.Rows.Count - 1
			' Only rows whose data type is 3 or 4 become grid rows; r counts just those, so for
			' types 1,3,2,4 the second and fourth records become grid rows 1 and 2.
			If (CInt(W1rs.Rows(n).Item(3)) <> 3) And (CInt(W1rs.Rows(n).Item(3)) <> 4) Then
			Else
				r = r + 1
				With MSHFlexGrid2
					.SuspendLayout()
					.Visible = False
					'行を追加する
					.Rows = .Rows + 1
					.Row = r
					'ナンバー順へ変換
					.Col = 1
					.RowHeightMin = 400
					.CellBackColor = System.Drawing.Color.FromArgb(CType(192, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
					.Text = CStr(r)
					.Col = 2
					.Text = CStr(W1rs.Rows(n).Item(2))
					.Col = 3
					.set_ColAlignment(3, 4)
					.CellPictureAlignment = 4
					.CellBackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
					.Col = 4
					.CellBackColor = System.Drawing.Color.FromArgb(CType(192, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
					.set_ColAlignment(4, 1)
					'ファイル名の作成
					If DataMode = 0 Then
						' The text placed in column 4 comes from Setubi_Komoku or Kiki_Komoku,
						' picked by DataMode, using the record's class code, item code and branch
						' number.
						buffer = Setubi_Komoku(CStr(W1rs.Rows(n).Item(0)), CStr(W1rs.Rows(n).Item(1)), CStr(W1rs.Rows(n).Item(2)))
					Else
						buffer = Kiki_Komoku(CStr(W1rs.Rows(n).Item(0)), CStr(W1rs.Rows(n).Item(1)), CStr(W1rs.Rows(n).Item(2)))
					End If
					.Text = buffer
					' Column 5 stays current while the record is fetched, so the .Text assignments
					' below write the stored value of データ3 into column 5; FlGrid2_On later reads
					' that cell as the file path.
					.Col = 5
					'データ取り込み
					Rs2 = New DataTable
					' Parameters are added in the same order as the placeholders appear in
					' CommandText, since OleDb binds them by position.
					Com.Parameters.Clear()
					If DataMode = 0 Then
						With Com
							.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
							.Parameters.Item("@scode").Value = Me.ComboSC.Text
							.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
							.Parameters.Item("@bcode").Value = Me.ComboSbC.Text
							.Parameters.Add(New System.Data.OleDb.OleDbParameter("@mcode", System.Data.OleDb.OleDbType.Char, 3))
							.Parameters.Item("@mcode").Value = CStr(W1rs.Rows(n).Item(1))
							.Parameters.Add(New System.Data.OleDb.OleDbParameter("@eno", System.Data.OleDb.OleDbType.Integer))
							.Parameters.Item("@eno").Value = W1rs.Rows(n).Item(2)
						End With
					Else
						With Com
							.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
							.Parameters.Item("@scode").Value = Me.ComboSC.Text
							.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
							.Parameters.Item("@bcode").Value = Me.ComboSbC.Text
							.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
							.Parameters.Item("@kcode").Value = Me.ComboKiC.Text
							.Parameters.Add(New System.Data.OleDb.OleDbParameter("@mcode", System.Data.OleDb.OleDbType.Char, 3))
							.Parameters.Item("@mcode").Value = CStr(W1rs.Rows(n).Item(1))
							.Parameters.Add(New System.Data.OleDb.OleDbParameter("@eno", System.Data.OleDb.OleDbType.Integer))
							.Parameters.Item("@eno").Value = W1rs.Rows(n).Item(2)
						End With
					End If
					'SQL文を設定する
					Adapter.SelectCommand = Com
					Adapter.Fill(Rs2)
					
					' Only the first returned row is read; a missing record and a null データ3 are
					' handled the same way, with column 5 empty and Picture4's image in column 3,
					' while a stored value gets Picture5's image.
					If (Rs2.Rows.Count) > 0 Then
						If IsDBNull(Rs2.Rows(0).Item("データ3")) Then
							.Text = Nothing
							.Col = 3
							.CellBackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
							.CellPicture = Nothing
							.CellPicture = Me.Picture4.Image
						Else
							.Text = CStr(Rs2.Rows(0).Item("データ3"))
							.Col = 3
							.CellBackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
							.CellPicture = Nothing
							.CellPicture = Me.Picture5.Image
						End If
					Else
						.Text = Nothing
						.Col = 3
						.CellBackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
						.CellPicture = Nothing
						.CellPicture = Me.Picture4.Image
					End If
					
					Rs2.Dispose()
					
					' Column 7 keeps the data type, which PicView compares with "3"; column 9
					' keeps the item code.
					.Col = 6
					.Col = 7
					.Text = CStr(W1rs.Rows(n).Item(3))
					.Col = 8
					.Text = CStr(0)
					.Col = 9
					.Text = CStr(W1rs.Rows(n).Item(1))
					
					.Visible = True
					.ResumeLayout(False)
				End With
			End If
		Next 
		
		
		'グリッドの背景色を設定
		With MSHFlexGrid2
			' Rows includes the header row, so six rows (five data rows) still fit without a
			' scrollbar; EditKeyCode2 uses the same five-row window.
			If .Rows > 1 Then
				'タイトル行を固定する
				.FixedRows = 1
				'スクロールバーの表示 2007/09/12
				If .Rows <= 6 Then
					.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone 'スクロールバーがない場合（全て表示されている場合）
				Else
					.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical '縦スクロールバーのみ
				End If
			End If
			
			'行数をラベルに表示
			lblGrid2.Text = "( " & CStr(.Rows - 1) & " 件 )"
		End With
		
		'編集項目説明ラベル
		lblState.Visible = False
		lblState.Left = 891
		MSHFlexGrid1.Visible = True
		MSHFlexGrid2.Visible = True
		
		'後片付け
		Adapter.Dispose()
		Com.Dispose()
		
		Msgflg = 2
	End Sub
	
	'データ編集ページのカーソル位置変更時のライン反転と画像セット
	Private Sub FlGrid2_On(ByVal BackRow As Integer)
		'データ枠にフォーカスを移す
		Text2.Focus()
		
		With MSHFlexGrid2
			
			'前のラインをクリア
			.Col = 3
			If Flex2Row = 0 Then Flex2Row = 1
			.Row = Flex2Row
			.CellBackColor = System.Drawing.Color.FromArgb(CType(255, System.Byte), CType(255, System.Byte), CType(255, System.Byte))
			
			'次のラインをセット
			Flex2Row = BackRow
			.Row = Flex2Row
			.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H8000000D)
			
			'表示
			If .Rows > 1 Then
				' The old preview is always cleared first, and a new one is attempted only when
				' the row's column-5 path is not empty.
				Pic_Clear()
				If (Not IsNothing(.get_TextMatrix(.Row, 5))) And (.get_TextMatrix(.Row, 5) <> vbNullString) Then PicView(CStr(.get_TextMatrix(.Row, 5)), 0)
			End If
		End With
	End Sub
	
	'データ選択時にビデオ,画像，PDF，EXCELの各ファイルを区分選択
	Private Function PicView(ByVal SelectFile As String, ByVal Syori As Integer) As Boolean
		Dim ext As String
		PicView = True
		
		If System.IO.File.Exists(SelectFile) Then
			'ファイル名の表示
			lblState2.Visible = False
			lblLinkFile.Text = SelectFile
			LinkLabel1.Text = System.IO.Path.GetFileName(SelectFile)
			LinkLabel1.Enabled = True
			
			'PDFはファイル名のみ表示
			If MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 7) = "3" Then
				'PDFファイルにアイコン表示
				PicFileda.Visible = True
				
			Else
				ext = System.IO.Path.GetExtension(SelectFile)
				' Lower-casing lets ".JPG" and ".jpg" match alike.
				ext = ext.ToLower()
				
				If (ext = ".bmp") Or (ext = ".ico") Or (ext = ".jpg") Or (ext = ".gif") Or (ext = ".tif") Or (ext = ".wmf") Or (ext = ".png") Then
					'画像ファイル・・・意図的にプレビューをしないで外に処理を出す
					If Syori = 1 Then
						Exit Function
					End If
					
					' The loaded image becomes PictureBox1's image, and Pic_Clear disposes it
					' before the next preview.
					Dim i_png As Image = Drawing.Image.FromFile(SelectFile)
					
					Image_View(i_png)
					PictureBox1.Image = i_png
				Else
					'ビデオファイル
					If Syori = 1 Then
						PicView = False
						Exit Function
					End If
					' Any existing file whose extension is not in the image list is shown as a
					' video entry.
					PicVideo.Visible = True
				End If
			End If
			
		Else
			PicView = False
			' A missing file with Syori 0 still shows its name, with the link disabled and
			' lblState2 visible.
			If Syori = 1 Then Exit Function
			LinkLabel1.Text = System.IO.Path.GetFileName(SelectFile)
			LinkLabel1.Enabled = False
			lblState2.Visible = True
		End If
	End Function
	
	'画像サイズに合わせたピクチャボックスの調整
	Private Sub Image_View(ByVal pic_file As Image)
		Me.SuspendLayout()
		With PictureBox1
			.SizeMode = PictureBoxSizeMode.StretchImage
			
			' The side that overflows most sets the scale and the aspect ratio is kept. With a 300x200
			' box, a 600x300 image becomes 300x150 and a 400x500 image becomes 160x200.
			If (pic_file.Width > PicBoxWidth) Or (pic_file.Height > PicBoxHeight) Then
				If (pic_file.Width / PicBoxWidth) > (pic_file.Height / PicBoxHeight) Then
					.Width = PicBoxWidth
					.Height = (pic_file.Height * (PicBoxWidth / pic_file.Width))
				Else
					.Height = PicBoxHeight
					.Width = (pic_file.Width * (PicBoxHeight / pic_file.Height))
				End If
			Else
				' Images that fit inside the box are shown at their own size, never enlarged;
				' StretchImage makes the picture follow whatever size the box is given.
				.Width = pic_file.Width
				.Height = pic_file.Height
			End If
		End With
		
		Me.ResumeLayout(False)
	End Sub
	
	'ビデオ・画像のクリアー
	Private Sub Pic_Clear()
		' The box first returns to a fixed 316x296, and only when an image was present is that
		' image disposed and the box resized to PicBoxWidth by PicBoxHeight.
		PictureBox1.Size = New System.Drawing.Size(316, 296)
		AVPanel.Visible = False
		lblState2.Visible = False
		PicFileda.Visible = False
		PicVideo.Visible = False
		lblLinkFile.Text = Nothing
		LinkLabel1.Text = Nothing
		If PictureBox1.Image Is Nothing = False Then
			With PictureBox1
				.Image.Dispose()
				.Image = Nothing
				.Size = New System.Drawing.Size(PicBoxWidth, PicBoxHeight)
			End With
		End If
	End Sub
	
	'ＰＣＨへの書き込みレコードのセット
	Private Sub Make_W1rsRec(ByVal K_Code As String, ByVal DataMode As Short, ByRef W1rs As DataTable)
		Dim Adapter As System.Data.OleDb.OleDbDataAdapter
		Dim Com As System.Data.OleDb.OleDbCommand
		
		Adapter = New System.Data.OleDb.OleDbDataAdapter()
		'新しいコマンドを作成する
		Com = oConn.CreateCommand()
		
		Try
			'項目マスタを読込、データ行ごとのデータ作成
			If DataMode = 0 Then
				Com.CommandText = "SELECT 設備項目割当.分類コード, 設備項目割当.項目コード, 設備項目割当.枝番, 設備項目割当.データ型, 設備項目割当.順番, 項目マスタ.位置 From 設備項目割当 INNER JOIN 項目マスタ ON 設備項目割当.項目コード=項目マスタ.項目コード WHERE 設備項目割当.分類コード=@kcode ORDER BY 設備項目割当.順番"
			Else
				Com.CommandText = "SELECT 機器項目割当.分類コード, 機器項目割当.項目コード, 機器項目割当.枝番, 機器項目割当.データ型, 機器項目割当.順番, 項目マスタ.位置 From 機器項目割当 INNER JOIN 項目マスタ ON 機器項目割当.項目コード = 項目マスタ.項目コード Where 機器項目割当.分類コード=@kcode ORDER BY 機器項目割当.順番"
			End If
			' A Nothing class code is sent as an empty string, not as a null parameter.
			Com.Parameters.AddWithValue("@kcode", If(K_Code, ""))
			'SQL文を設定する
			Adapter.SelectCommand = Com
			Adapter.Fill(W1rs)
		Catch ex As Exception
			MessageBox.Show("データの取込みに失敗しました。(E705)" & vbCrLf & ex.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
		
		' The adapter and command are disposed after the Try, so this runs on success and on
		' failure alike.
		Adapter.Dispose()
		Com.Dispose()
	End Sub
	
	'Ctrlキーとの組み合わせによるボタン操作
	Private Sub CtrlButton_Down(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		Select Case e.KeyCode
			Case System.Windows.Forms.Keys.J
				Call InfoButton_Click(sender, e)
			Case System.Windows.Forms.Keys.W
				If UpdateB.Enabled Then Call UpdateB_Click(sender, e)
			Case System.Windows.Forms.Keys.Q
				If CancelB.Enabled Then Call CancelB_Click(sender, e)
		End Select
	End Sub
	
	Private Sub CancelB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CancelB.KeyDown
		If e.Control = False Then Exit Sub
		Call CtrlButton_Down(sender, e)
	End Sub
	
	Private Sub Combo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboS.KeyDown, ComboN1.KeyDown, ComboN2.KeyDown
		If e.Control = False Then Exit Sub
		Call CtrlButton_Down(sender, e)
	End Sub
	
	'表示データ（設備・機器）切り替え
	Private Sub InfoButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfoButton.Click
		Dim Wtxt As String
		
		' While CancelB is enabled the record has unsaved edits. Choosing Yes saves, and a failed
		' check or save returns without switching. Choosing No drops the pending state by
		' disabling both buttons.
		If IsInitializing = True Then Exit Sub
		
		InfoButton.Focus()
		
		If (CancelB.Enabled = True) Then
			Wtxt = "台帳は変更されています。保存しますか？"
			If (MessageBox.Show(Wtxt, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
				If (Data_Check() = False) Then Exit Sub
				If (Hozon() = False) Then Exit Sub
			End If
			UpdateB.Enabled = False
			CancelB.Enabled = False
		End If
		
		' Both grids stay disabled while the views are rebuilt and are enabled again at the end.
		MSHFlexGrid1.Enabled = False
		MSHFlexGrid2.Enabled = False
		
		Pic_Clear()
		
		' The button text tells the mode to switch to: infotxt2 leads to DataMode 1, and
		' Change_Info then shows infotxt1, so the next click returns to mode 0.
		If (InfoButton.Text = infotxt2) Then
			DataMode = 1
			Call Change_Info()
			Call Set_Data()
		Else
			DataMode = 0
			Call Change_Info()
			Call Set_Data()
		End If
		
		' Resetting Flex2Row to 0 makes the next FlGrid2_On treat row 1 as the previous highlight,
		' which matches the row highlighted just below.
		Flex2Row = 0
		With Me.MSHFlexGrid2
			If .Rows > 1 Then
				.Col = 3
				.Row = 1
				.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H8000000D)
			End If
		End With
		
		MSHFlexGrid1.Enabled = True
		MSHFlexGrid2.Enabled = True
	End Sub
	
	'データ切り替えに伴う表示項目変更
	Private Sub Change_Info()
		
		If DataMode = 0 Then
			' Mode 0 moves Panel4 down to y 637 and puts Panel3 at y 89; mode 1 brings Panel4 up
			' to y 89 and pushes Panel3 to y 132.
			Panel4.Location = New System.Drawing.Point(3, 637)
			Panel3.Location = New System.Drawing.Point(3, 89)
			InfoButton.Text = infotxt2
		Else
			Panel4.Location = New System.Drawing.Point(3, 89)
			Panel3.Location = New System.Drawing.Point(3, 132)
			InfoButton.Text = infotxt1
		End If
	End Sub
	
	Private Sub ComboS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboS.SelectedIndexChanged
		Dim Wtxt As String
		
		If IsInitializing = True Then Exit Sub
		
		If (CancelB.Enabled = True) Then
			Wtxt = "台帳は変更されています。保存しますか？"
			If (MessageBox.Show(Wtxt, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
				If (Data_Check() = False) Then Exit Sub
				If (Hozon() = False) Then Exit Sub
			End If
			
			UpdateB.Enabled = False
			CancelB.Enabled = False
		End If
		
		MSHFlexGrid1.Enabled = False
		MSHFlexGrid2.Enabled = False
		
		Pic_Clear()
		' ClickFlg is cleared while other combos' indexes are set here, so the ComboN1 and ComboN2
		' handlers, which return while it is False, do not reload as well; it is restored
		' afterwards.
		If ClickFlg = True Then
			ClickFlg = False
			
			DataMode = 0
			Call Change_Info()
			' ComboS and ComboSC are matched by index, so both lists must keep the same item
			' order.
			ComboSC.SelectedIndex = ComboS.SelectedIndex
			' Combo_KikiRead is passed the current ComboSC and ComboSbC texts, so it runs after
			' Combo_SetubiRead.
			Call Combo_SetubiRead(ComboSC.Text)
			Call Combo_KikiRead(ComboSC.Text, ComboSbC.Text)
			Call Set_Data()
			
			ClickFlg = True
		End If
		
		Flex2Row = 0
		With Me.MSHFlexGrid2
			If .Rows > 1 Then
				.Col = 3
				.Row = 1
				.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H8000000D)
			End If
		End With
		
		MSHFlexGrid1.Enabled = True
		MSHFlexGrid2.Enabled = True
	End Sub
	
	Private Sub ComboN1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboN1.SelectedIndexChanged
		Dim Wtxt As String
		
		If IsInitializing = True Then Exit Sub
		If ClickFlg = False Then Exit Sub
		
		If (CancelB.Enabled = True) Then
			Wtxt = "台帳は変更されています。保存しますか？"
			If (MessageBox.Show(Wtxt, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
				If (Data_Check() = False) Then Exit Sub
				If (Hozon() = False) Then Exit Sub
			End If
			UpdateB.Enabled = False
			CancelB.Enabled = False
		End If
		
		MSHFlexGrid1.Enabled = False
		MSHFlexGrid2.Enabled = False
		
		Pic_Clear()

		If ClickFlg = True Then
			ClickFlg = False

			' ComboN1, ComboSCBig and ComboSbC are kept in step by index, so all three must list
			' items in the same order.
			ComboSCBig.SelectedIndex = ComboN1.SelectedIndex
			ComboSbC.SelectedIndex = ComboN1.SelectedIndex
			
			DataMode = 0
			Call Change_Info()
			Call Set_Data()
			' Here the data is reloaded before the equipment combo is read again, and the mode
			' stays facility (0).
			Call Combo_KikiRead(ComboSC.Text, ComboSbC.Text)
			
			ClickFlg = True
		End If
		
		Flex2Row = 0
		With Me.MSHFlexGrid2
			If .Rows > 1 Then
				.Col = 3
				.Row = 1
				.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H8000000D)
			End If
		End With
		
		MSHFlexGrid1.Enabled = True
		MSHFlexGrid2.Enabled = True
	End Sub
	
	Private Sub ComboN2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboN2.SelectedIndexChanged
		Dim Wtxt As String
		
		If IsInitializing = True Then Exit Sub
		If ClickFlg = False Then Exit Sub
		
		If (CancelB.Enabled = True) Then
			Wtxt = "台帳は変更されています。保存しますか？"
			If (MessageBox.Show(Wtxt, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
				If (Data_Check() = False) Then Exit Sub
				If (Hozon() = False) Then Exit Sub
			End If
			UpdateB.Enabled = False
			CancelB.Enabled = False
		End If
		
		MSHFlexGrid1.Enabled = False
		MSHFlexGrid2.Enabled = False
		
		Pic_Clear()
		
		If ClickFlg = True Then
			ClickFlg = False
			
			' Selecting an equipment name moves ComboKCbig and ComboKiC to the same index and
			' switches to equipment data (1).
			ComboKCbig.SelectedIndex = ComboN2.SelectedIndex
			ComboKiC.SelectedIndex = ComboN2.SelectedIndex
			
			DataMode = 1
			
			Call Change_Info()
			Call Set_Data()
			
			ClickFlg = True
		End If
		
		Flex2Row = 0
		With Me.MSHFlexGrid2
			If .Rows > 1 Then
				.Col = 3
				.Row = 1
				.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H8000000D)
			End If
		End With
		
		MSHFlexGrid1.Enabled = True
		MSHFlexGrid2.Enabled = True
	End Sub
	
	Private Sub InfoButton_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles InfoButton.KeyDown
		If e.Control = False Then Exit Sub
		Call CtrlButton_Down(sender, e)
	End Sub
	
	Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
		Select Case e.KeyCode
			' Up, Left and PageUp move one row up, and Down, Right and PageDown one row down;
			' Delete runs the delete menu item's handler.
			Case System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Left
				Call EditKeyCode2(0)
			Case System.Windows.Forms.Keys.PageDown, System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Right
				Call EditKeyCode2(1)
			Case System.Windows.Forms.Keys.Delete
				Call TSMenuItemDel_Click(sender, e)
			Case Else
				If e.Control = True Then Call CtrlButton_Down(sender, e)
		End Select
	End Sub
	
	Private Sub Text2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text2.MouseWheel
		'マウスホイール
		If e.Delta > 0 Then
			Call EditKeyCode2(0)
		Else
			Call EditKeyCode2(1)
		End If
	End Sub
	
	Private Sub Text2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		Dim KeyAsciiNum As Integer
		KeyAsciiNum = Asc(e.KeyChar)
		' Every typed character becomes 0 and is marked handled, so Text2 receives no typed text
		' and serves only as a key and wheel target.
		KeyAsciiNum = 0
		e.KeyChar = Chr(KeyAsciiNum)
		If KeyAsciiNum = 0 Then e.Handled = True
	End Sub
	
	'テキストボックス２でのキー操作
	Private Sub EditKeyCode2(ByVal KeyUpDn As Short)
		Dim nn As Integer
		
		With MSHFlexGrid2
			If KeyUpDn = 0 Then
				If .Rows > 4 Then
					nn = .Row
					
					If (.Row > .FixedRows) Then
						.Row = .Row - 1
						If (.Row < .TopRow) Then
							.TopRow = .TopRow - 1
						End If
					Else
						'最終行に移動
						.Row = .Rows - 1
						If .Rows > 5 Then
							.TopRow = .Rows - 5
						End If
					End If
					Call FlGrid2_On(.Row)
				End If
			Else
				If .Rows > 4 Then
					nn = .Row
					
					If .Row < .Rows - 1 Then
						.Row = .Row + 1
						' Moving below TopRow+4 scrolls by one row; for example, at TopRow 1,
						' reaching row 6 sets TopRow to 2.
						If .Row > (.TopRow + 4) Then
							.TopRow = .TopRow + 1
						End If
					Else
						
						'先頭行に移動
						.Row = 1
						.TopRow = 1
					End If
					
					Call FlGrid2_On(.Row)
				End If
			End If
		End With
	End Sub
	
	Private Sub UpdateB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateB.Click
		Dim Wtxt As String
		
		If IsInitializing = True Then Exit Sub
		
		' On a failed check, editing reopens on the current row's column 5 in the first grid, and
		' both buttons stay enabled so the edits remain pending.
		If (Data_Check()) Then
			Wtxt = "データを更新します。よろしいですか？"
			If (MessageBox.Show(Wtxt, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
				If (Hozon() = False) Then Exit Sub
			Else
				Exit Sub
			End If
		Else
			
			MSHFlexGrid1.Row = KarentRow
			MSHFlexGrid1.Col = 5
			
			Call MSFGEdit1(Me.MSHFlexGrid1, Me.Text1)
			' The edits stay pending, so leaving the record still asks to save them.
			Exit Sub
		End If
		
		' Changeflg and both buttons are cleared only after a confirmed, successful save.
		Changeflg = False
		UpdateB.Enabled = False
		CancelB.Enabled = False
	End Sub
	
	Private Sub UpdateB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UpdateB.KeyDown
		If e.Control = False Then Exit Sub
		Call CtrlButton_Down(sender, e)
	End Sub
	
	''' <summary>
	''' Saving goes to Hozon1 for facility data and Hozon2 for equipment data, according to the
	''' current DataMode.
	''' </summary>
	Private Function Hozon() As Boolean
		
		If DataMode = 0 Then
			Return Hozon1()
		Else
			Return Hozon2()
		End If
	End Function
End Class
