' Drives a history form's record navigation, a fault-type lookup, a three-row attachment grid,
' memo validation and image-file picking. The navigation buttons move ComboB1 or ComboK1 with
' ClickFlg cleared, restore it, then call the matching SelectedIndexChanged handler directly. That
' handler copies the index to companion combos and, for ComboB1, reloads data. ClickFlg is shared
' state: handlers act only while it is True and clear it while they set other combos, so nested
' change events return at once. Flex2Row records which MSHFlexGrid2 row is highlighted, and
' FlGrid2_On moves that highlight and previews the row's column 4 path through Pic_Clear and
' PicView. IsInitializing stops most handlers while the form is being set up.
Imports FELedger.SetubiModule
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Partial Friend Class Frm_Rireki
	Inherits System.Windows.Forms.Form

#Region "---------- 故障種別セット -----------------"

	''' <summary>
	''' Fills ComboBC from column 0 and ComboBS from column 1 of 故障種別, sorted by 種別コード, so the same
	''' index in both combos refers to the same row. Both lists are emptied first. If rows were
	''' loaded, the first item is selected and the drop-down is capped at 10 lines; if none were
	''' loaded, both combos are disabled. On an exception the E818 message is shown and any items
	''' already added stay in the lists.
	''' </summary>
	Private Sub ComboBreak_Read()
		Dim da As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
		Dim dt As DataTable = New DataTable
		Dim i As Integer

		ComboBC.Items.Clear()
		ComboBS.Items.Clear()

        Dim cmd = oConn.CreateCommand
        Try
            cmd.CommandText = "SELECT * FROM 故障種別 ORDER BY 故障種別.種別コード"
            da.SelectCommand = cmd
            da.Fill(dt)

            'ｺﾝﾎﾞにセット
            If dt.Rows.Count > 0 Then
                ' Item(0) and Item(1) are positions in the SELECT * result, so they follow the
                ' table's column order, not column names.
                For i = 0 To dt.Rows.Count - 1
                    ComboBC.Items.Add(dt.Rows(i).Item(0))
                    ComboBS.Items.Add(dt.Rows(i).Item(1))
                Next
            End If

            'コンボボックスセット
            If ComboBC.Items.Count > 0 Then
                ComboBC.SelectedIndex = 0
                ComboBS.SelectedIndex = 0

                'ドロップダウン量設定()
                If ComboBC.Items.Count > 10 Then
                    ' For example, 25 rows show 10 lines in the drop-down, while 4 rows show 4.
                    ComboBC.MaxDropDownItems = 10
                    ComboBS.MaxDropDownItems = 10
                Else
                    ComboBC.MaxDropDownItems = ComboBC.Items.Count
                    ComboBS.MaxDropDownItems = ComboBS.Items.Count
                End If
                ComboBC.Enabled = True
                ComboBS.Enabled = True
            Else
                ComboBC.Enabled = False
                ComboBS.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show("データの取込みに失敗しました。(E818)" & vbCrLf & ex.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
		' The Catch does not rethrow, so these disposals run whether or not the fill succeeded.
		dt.Dispose()
		da.Dispose()
        cmd.Dispose()

	End Sub

#End Region
#Region "----------コンボ選択処理-----------------"

	''' <summary>
	''' With ClickFlg False, the SelectedIndex change raises ComboN1_SelectedIndexChanged, which
	''' returns at once; after ClickFlg is restored, the handler is called once by hand. For
	''' example, with 5 items and index 3, the index becomes 4 and one reload runs. With no items,
	''' SelectedIndex -1 equals Count - 1, so only the "last record" message appears.
	''' </summary>
	Private Sub NextB1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextB1.Click

		If IsInitializing = True Then Exit Sub
		If ComboB1.SelectedIndex = ComboB1.Items.Count - 1 Then
			MessageBox.Show("最終データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		ClickFlg = False
		If ComboB1.SelectedIndex < ComboB1.Items.Count - 1 Then
			ComboB1.SelectedIndex = ComboB1.SelectedIndex + 1
		End If
		ClickFlg = True
        ComboN1_SelectedIndexChanged(ComboB1, e)

	End Sub

    ''' <summary>
    ''' Works like NextB1 but on ComboK1. This button has no IsInitializing test of its own;
    ''' ComboN2_SelectedIndexChanged checks it instead.
    ''' </summary>
    Private Sub NextB2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextB2.Click

        If ComboK1.SelectedIndex = ComboK1.Items.Count - 1 Then
            MessageBox.Show("最終データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ClickFlg = False
        If ComboK1.SelectedIndex < ComboK1.Items.Count - 1 Then
            ComboK1.SelectedIndex = ComboK1.SelectedIndex + 1
        End If
        ClickFlg = True
        ComboN2_SelectedIndexChanged(ComboK1, e)

    End Sub

	''' <summary>
	''' Mirror of NextB1: at index 0 it only shows the "first record" message, otherwise it steps
	''' back one and runs the handler once.
	''' </summary>
	Private Sub PrevB1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrevB1.Click
		If IsInitializing = True Then Exit Sub
		If ComboB1.SelectedIndex = 0 Then
			MessageBox.Show("先頭データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		ClickFlg = False
		If ComboB1.SelectedIndex > 0 Then
			ComboB1.SelectedIndex = ComboB1.SelectedIndex - 1
		End If
		ClickFlg = True
        ComboN1_SelectedIndexChanged(ComboB1, e)
	End Sub

    Private Sub PrevB2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrevB2.Click
        If ComboK1.SelectedIndex = 0 Then
            MessageBox.Show("先頭データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ClickFlg = False
        If ComboK1.SelectedIndex > 0 Then
            ComboK1.SelectedIndex = ComboK1.SelectedIndex - 1
        End If
        ClickFlg = True
        ComboN2_SelectedIndexChanged(ComboK1, e)
    End Sub

	Private Sub FirstB1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstB1.Click

		If IsInitializing = True Then Exit Sub
		If ComboB1.SelectedIndex = 0 Then
			MessageBox.Show("先頭データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		ClickFlg = False
        ' Jumps straight to the first item. The earlier test already excluded index 0, so a no-op
        ' reload never runs here.
        ComboB1.SelectedIndex = 0
		ClickFlg = True
        ComboN1_SelectedIndexChanged(ComboB1, e)
	End Sub

    Private Sub FirstB2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstB2.Click
        If ComboK1.SelectedIndex = 0 Then
            MessageBox.Show("先頭データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ClickFlg = False
        ComboK1.SelectedIndex = 0
        ClickFlg = True
        ComboN2_SelectedIndexChanged(ComboK1, e)
    End Sub

    Private Sub LastB1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LastB1.Click

		If IsInitializing = True Then Exit Sub
		If ComboB1.SelectedIndex = ComboB1.Items.Count - 1 Then
            MessageBox.Show("最終データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
		End If

		ClickFlg = False
		' Jumps to the last item. With 8 items the index becomes 7.
		ComboB1.SelectedIndex = ComboB1.Items.Count - 1
		ClickFlg = True
        ComboN1_SelectedIndexChanged(ComboB1, e)
	End Sub

    Private Sub LastB2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LastB2.Click
        If ComboK1.SelectedIndex = ComboK1.Items.Count - 1 Then
            MessageBox.Show("最終データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ClickFlg = False
        ComboK1.SelectedIndex = ComboK1.Items.Count - 1
        ClickFlg = True
        ComboN2_SelectedIndexChanged(ComboK1, e)
    End Sub

    Private Sub Combo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboK1.KeyDown, ComboS1.KeyDown, ComboB1.KeyDown
        If e.Control = False Then
        End If
    End Sub

	''' <summary>
	''' Key code 13 is Enter. Together with the KeyUp handlers below, it forms a focus chain:
	''' ComboS1 to ComboB1, then ComboK1 (or ComboBC when ComboK1 is disabled), then ComboBC.
	''' </summary>
	Private Sub ComboS_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboS1.KeyUp
		If e.KeyCode <> 13 Then Exit Sub

		ComboB1.Focus()
	End Sub

	''' <summary>
	''' Unlike ComboN1 and ComboN2, this handler goes on when ClickFlg is False. It then skips the
	''' reload but still repaints the grid highlight. When ClickFlg is True, it copies the index to
	''' ComboSC1 and reloads the setubi list from ComboSC1's text, then the kiki list.
	''' </summary>
	Private Sub ComboS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboS1.SelectedIndexChanged
		If IsInitializing = True Then Exit Sub

		' Both grids are disabled while the combos reload and are re-enabled at the end of the
		' handler.
		MSHFlexGrid1.Enabled = False : MSHFlexGrid2.Enabled = False
		If ClickFlg = True Then
			ClickFlg = False
			ComboSC1.SelectedIndex = ComboS1.SelectedIndex
			If ComboS1.Items.Count > 0 Then
				Me.Combo_SetubiRead(ComboSC1.Text)
				' This count is read after Combo_SetubiRead has run, so Combo_KikiRead runs only
				' if ComboB1 has items at that point.
				If ComboB1.Items.Count > 0 Then
					Call Combo_KikiRead(ComboSC1.Text, ComboB01.Text)
				End If
			End If
			ClickFlg = True
		End If
		With MSHFlexGrid2
			If .Rows > 1 Then
				' If row 1 has a file path in column 4, its column 2 cell gets the same colour
				' value FlGrid2_On uses for the selected row.
				.Col = 4 : .Row = 1
				If .Text <> Nothing Then
					.Col = 2 : .CellBackColor = ColorTranslator.FromOle(-2147483635)
				End If
			End If
		End With
		MSHFlexGrid1.Enabled = True : MSHFlexGrid2.Enabled = True

	End Sub

	Private Sub ComboN1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboB1.KeyUp
		If e.KeyCode <> 13 Then Exit Sub

		If ComboK1.Enabled = True Then
			ComboK1.Focus()
		Else
			ComboBC.Focus()
		End If
	End Sub

	''' <summary>
	''' Returns when ClickFlg is False; the navigation buttons rely on this to avoid a second
	''' reload. It copies the index to ComboBC1 and ComboB01, and ComboB01's text is passed to
	''' Combo_KikiRead.
	''' </summary>
	Private Sub ComboN1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboB1.SelectedIndexChanged

		If IsInitializing = True Then Exit Sub
		If ClickFlg = False Then Exit Sub

		MSHFlexGrid1.Enabled = False : MSHFlexGrid2.Enabled = False
		If ClickFlg = True Then
			ClickFlg = False
			ComboBC1.SelectedIndex = ComboB1.SelectedIndex
			ComboB01.SelectedIndex = ComboB1.SelectedIndex
			If ComboB1.Items.Count > 0 Then
				Call Combo_KikiRead(ComboSC1.Text, ComboB01.Text)
			End If
			ClickFlg = True
		End If
		With MSHFlexGrid2
			If .Rows > 1 Then
				.Col = 4 : .Row = 1
				If .Text <> Nothing Then
					.Col = 2 : .CellBackColor = ColorTranslator.FromOle(-2147483635)
				End If
			End If
		End With
		MSHFlexGrid1.Enabled = True : MSHFlexGrid2.Enabled = True

	End Sub

	Private Sub ComboN2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboK1.KeyUp
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ComboBC.Focus()
	End Sub

	''' <summary>
	''' Only copies the index to ComboKC1 and ComboK01; no data is reloaded here.
	''' </summary>
	Private Sub ComboN2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboK1.SelectedIndexChanged
		If IsInitializing = True Then Exit Sub
		If ClickFlg = False Then Exit Sub

		MSHFlexGrid1.Enabled = False : MSHFlexGrid2.Enabled = False
		If ClickFlg = True Then
			ClickFlg = False
			ComboKC1.SelectedIndex = ComboK1.SelectedIndex
			ComboK01.SelectedIndex = ComboK1.SelectedIndex
			ClickFlg = True
		End If
		With MSHFlexGrid2
			If .Rows > 1 Then
				.Col = 4 : .Row = 1
				If .Text <> Nothing Then
					.Col = 2 : .CellBackColor = ColorTranslator.FromOle(-2147483635)
				End If
			End If
		End With
		MSHFlexGrid1.Enabled = True : MSHFlexGrid2.Enabled = True

	End Sub

#End Region
#Region "----------故障区分２選択処理-----------------"

	''' <summary>
	''' Enter moves focus along DatePicker1, TimePicker1, DatePicker2, TimePicker2 and finally
	''' MemoBox.
	''' </summary>
	Private Sub DatePicker1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DatePicker1.KeyUp
		If e.KeyCode <> 13 Then Exit Sub

		TimePicker1.Focus()
	End Sub
	Private Sub TimePicker1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TimePicker1.KeyUp
		If e.KeyCode <> 13 Then Exit Sub

		DatePicker2.Focus()
	End Sub
	Private Sub DatePicker2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DatePicker2.KeyUp
		If e.KeyCode <> 13 Then Exit Sub

		TimePicker2.Focus()
	End Sub
	Private Sub TimePicker2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TimePicker2.KeyUp
		If e.KeyCode <> 13 Then Exit Sub

		MemoBox.Focus()
	End Sub

	''' <summary>
	''' A press in the leftmost 16 pixels of any of the four pickers sends a Right-arrow key to the
	''' focused control.
	''' </summary>
	Private Sub DatePicker1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DatePicker1.MouseDown, DatePicker2.MouseDown, TimePicker1.MouseDown, TimePicker2.MouseDown
		If e.X >= 16 Then Exit Sub
		Call SendKeys.Send("{Right}")
	End Sub

    ''' <summary>
    ''' Clears any preview, then resets all three attachment rows: each keeps its number, gets the
    ''' Picture4 icon, and has columns 3 and 4 and Txt_File1–3 cleared. The grid is hidden during
    ''' the update. Flex2Row is left as it was.
    ''' </summary>
    Private Sub DmySet_Data2()
        Call Pic_Clear()
        With MSHFlexGrid2
            .SuspendLayout()
            .Visible = False
            .Row = 1 : .Col = 1 : .RowHeightMin = 400
            .set_ColAlignment(1, 4) : .Text = "1"
            .Col = 2 : .CellPictureAlignment = 4 : .CellBackColor = Color.White
            .CellPicture = Nothing : .CellPicture = Picture4.Image
            .Col = 3 : .set_ColAlignment(3, 1) : .Text = Nothing : Txt_File1.Text = Nothing
            .Col = 4 : .Text = Nothing
            .Row = 2 : .Col = 1 : .Text = "2"
            .Col = 2 : .CellPictureAlignment = 4 : .CellPicture = Nothing : .CellPicture = Picture4.Image
            .Col = 3 : .Text = Nothing : Txt_File2.Text = Nothing
            .Col = 4 : .Text = Nothing
            .Row = 3 : .Col = 1 : .Text = "3"
            .Col = 2 : .CellPictureAlignment = 4 : .CellPicture = Nothing : .CellPicture = Picture4.Image
            .Col = 3 : .Text = Nothing : Txt_File3.Text = Nothing
            .Col = 4 : .Text = Nothing
            .Visible = True
            .ResumeLayout(False)
        End With
    End Sub

    ''' <summary>
    ''' Copies the current MSHFlexGrid1 row into the three attachment rows. Columns 12–14 become the
    ''' names in column 3 and Txt_File1–3, and columns 15–17 become the paths in column 4. A row
    ''' with a name gets the Picture5 icon; an empty one gets Picture4.
    ''' </summary>
    Private Sub Set_Data2()
        With MSHFlexGrid2
            .SuspendLayout()

            .Row = 1 : .Col = 1 : .RowHeightMin = 400
            .set_ColAlignment(1, 4) : .Text = "1"
            .Col = 2 : .CellPictureAlignment = 4 : .CellPicture = Nothing
            .Col = 3 : .set_ColAlignment(3, 1)
            ' Column 4 is filled below whether or not this name is empty.
            If MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 12) <> Nothing Then
                .Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 12)
                Txt_File1.Text = .Text
                .Col = 2 : .CellPicture = Picture5.Image
            Else
                .Text = Nothing : Txt_File1.Text = Nothing
                .Col = 2 : .CellPicture = Picture4.Image
            End If
            .Col = 4 : .Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 15)

            .Row = 2 : .Col = 1 : .Text = "2"
            .Col = 2 : .CellPictureAlignment = 4 : .CellPicture = Nothing
            .Col = 3 : .set_ColAlignment(3, 1)
            If MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 13) <> Nothing Then
                .Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 13)
                Txt_File2.Text = .Text
                .Col = 2 : .CellPicture = Picture5.Image
            Else
                .Text = Nothing : Txt_File2.Text = Nothing
                .Col = 2 : .CellPicture = Picture4.Image
            End If
            .Col = 4 : .Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 16)

            .Row = 3 : .Col = 1 : .Text = "3"
            .Col = 2 : .CellPictureAlignment = 4 : .CellPicture = Nothing
            .Col = 3 : .set_ColAlignment(3, 1)
            If MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 14) <> Nothing Then
                .Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 14)
                Txt_File3.Text = .Text
                .Col = 2 : .CellPicture = Picture5.Image
            Else
                .Text = Nothing : Txt_File3.Text = Nothing
                .Col = 2 : .CellPicture = Picture4.Image
            End If
            .Col = 4 : .Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 17)

            ' If Flex2Row is already 1, FlGrid2_On returns before repainting or calling PicView,
            ' so the preview is not refreshed by this call.
            Call FlGrid2_On(1)
            .ResumeLayout(False)
        End With
    End Sub

    ''' <summary>
    ''' Text2 receives focus on grid clicks and stands in for the grid's keyboard. PageUp, Left and
    ''' Up (33, 37, 38) move the selection up; PageDown, Right and Down (34, 39, 40) move it down.
    ''' Delete and all other keys do nothing.
    ''' </summary>
    Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        Select Case e.KeyCode
            Case 33, 37, 38
                Call EditKeyCode2(0)
            Case 34, 39, 40
                Call EditKeyCode2(1)
            Case 46
            Case Else
                If e.Control = True Then
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A positive wheel delta moves up; zero or negative moves down.
    ''' </summary>
    Private Sub Text2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text2.MouseWheel
        If e.Delta > 0 Then
            Call EditKeyCode2(0)
        Else
            Call EditKeyCode2(1)
        End If
    End Sub

    ''' <summary>
    ''' keyChar is set to 0 whatever was typed, so every character becomes Chr(0) and is marked
    ''' handled, and Text2 never shows typed text.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        Dim keyChar As Integer = Asc(e.KeyChar)
        keyChar = 0
        e.KeyChar = Chr(keyChar)
        If keyChar = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves the highlighted attachment row one step and wraps at either end. It acts only when
    ''' .Rows &gt; 2, that is, with at least two data rows, and it scrolls TopRow to keep the
    ''' current row within a three-row window.
    ''' </summary>
    Private Sub EditKeyCode2(ByRef KeyUpDn As Short)
        'KeyUpDn=0:上、1:下

        Dim backRow As Integer

        With MSHFlexGrid2
            '上下キー
            If KeyUpDn = 0 Then
                If .Rows > 2 Then
                    backRow = .Row
                    If .Row > .FixedRows Then
                        .Row = .Row - 1
                        If .Row < .TopRow Then .TopRow = .TopRow - 1
                    Else '最先頭にいる場合は最終へ
                        ' For example, with Rows = 4 (a header and three data rows), Up from row 1
                        ' goes to row 3 and TopRow becomes 1.
                        .Row = .Rows - 1
                        If .Rows > 3 Then .TopRow = .Rows - 3
                    End If
                    Call FlGrid2_On(.Row)
                End If
            Else
                If .Rows > 2 Then
                    backRow = .Row
                    If .Row < .Rows - 1 Then
                        .Row = .Row + 1
                        If .Row > .TopRow + 2 Then .TopRow = .TopRow + 1
                    Else '最後尾にいる場合は先頭へ
                        ' Down from the last row returns to row 1 and scrolls back to the top.
                        .Row = 1 : .TopRow = 1
                    End If
                    Call FlGrid2_On(.Row)
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Flex2Row is the row currently painted as selected, and 0 is treated as 1. If BackRow equals
    ''' it, nothing happens. For example, when Flex2Row is 0 and BackRow is 1, the call returns
    ''' without painting. Otherwise the old row's column 2 cell turns white, the new row's cell
    ''' takes the highlight, Flex2Row is updated and the preview is reloaded.
    ''' </summary>
    Private Sub FlGrid2_On(ByRef BackRow As Integer)

        With MSHFlexGrid2
            .Col = 2
            If Flex2Row = 0 Then Flex2Row = 1
            If Flex2Row = BackRow Then
                Exit Sub
            End If
            .Row = Flex2Row : .CellBackColor = Color.White
            Flex2Row = BackRow
            .Row = Flex2Row : .CellBackColor = ColorTranslator.FromOle(-2147483635)
            If .Rows > 1 Then
                Call Pic_Clear()
                ' The preview is cleared first and is shown only when the new row has a non-empty
                ' path in column 4.
                If Not IsNothing(.get_TextMatrix(.Row, 4)) And .get_TextMatrix(.Row, 4) <> Nothing Then
                    Call PicView(.get_TextMatrix(.Row, 4), 0)
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Whitens column 2 of rows 1–3 and selects row 1 without resetting Flex2Row. A later
    ''' FlGrid2_On for the same row therefore returns early and paints nothing.
    ''' </summary>
    Private Sub FlGrid2_Off()
        Dim i As Integer
        With MSHFlexGrid2
            .Col = 2
            For i = 1 To 3
                .Row = i
                .CellBackColor = Color.FromArgb(255, 255, 255)
            Next
            .Row = 1
        End With
    End Sub

#End Region
#Region "----------ページ選択処理-----------------"

	''' <summary>
	''' A press on header row 0, or on the row that is already selected, is ignored. MousePointx and
	''' MousePointy are stored only when the selection actually changes.
	''' </summary>
	Private Sub MSHFlexGrid2_MouseDownEvent(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid2.MouseDownEvent
		Dim backRow As Integer

		backRow = MSHFlexGrid2.MouseRow
		MSHFlexGrid2.Col = 2

		If backRow = 0 Then
			Exit Sub
		End If
		If backRow = Flex2Row Then
			Exit Sub
		End If
		Call Me.FlGrid2_On(backRow)
		MousePointx = e.x
		MousePointy = e.y
	End Sub
	''' <summary>
	''' Releases within 18 pixels of the right edge are ignored. On the header, focus goes to Text3.
	''' Elsewhere, focus goes to Text2 so that keys and the wheel drive EditKeyCode2. A right-button
	''' release (button 2) within 27 pixels per row opens the grid's context menu at the pointer.
	''' For example, with the grid origin at screen (100, 200) and a click at (30, 40), the menu
	''' opens at (130, 240).
	''' </summary>
	Private Sub MSHFlexGrid2_MouseUpEvent(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid2.MouseUpEvent
		Dim p As Point
		Dim sp As Point
		Dim popup_pos As New Point()

		If e.x > MSHFlexGrid2.Width - 18 Then
			Exit Sub
		End If

		If MSHFlexGrid2.MouseRow = 0 Then
			Text3.Focus()
			Exit Sub
		End If
        Text2.Focus()
        With MSHFlexGrid2
            If .Rows > 1 Then
                If e.y <= 27 * .Rows Then
                    Text2.Focus()
                    If e.button = 2 Then
                        'デフォルトのポップアップメニューをコンテキストメニューとして使用
                        p = New Point(0, 0)
                        sp = .PointToScreen(p)
                        popup_pos.X = sp.X + e.x
                        popup_pos.Y = sp.Y + e.y
                        .ContextMenuStrip.Show(popup_pos.X, popup_pos.Y)
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' A double-click on the icon column (2) of a data row opens the file picker for that row.
    ''' </summary>
    Private Sub MSHFlexGrid2_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid2.DblClick
        If IsInitializing = True Then Exit Sub
        If MSHFlexGrid2.MouseRow = 0 Then Exit Sub

        If MSHFlexGrid2.MouseCol = 2 Then Call FilePicup()

    End Sub

#End Region
#Region "----------データチェック-----------------"

    ''' <summary>
    ''' The label below is reached only through GoTo from a failed check. It appends E819 to the
    ''' message and returns False.
    ''' </summary>
    Private Function Data_Check() As Boolean
        Dim msg_errcode As String
        Dim rtn As Boolean = True
        Dim Memo_text As String
        Dim memodatka As String
        Dim i As Integer

        ' Rows 1 to MSHFlexGrid1.Rows - 1 are checked, whichever row is current. Column 7 gives the
        ' memo type: "1" allows up to 50 characters, and "2" allows up to 10 characters that must
        ' pass IsNumeric. Empty memos and other types pass. The first failing row shows its message
        ' and returns False.
        For i = 1 To MSHFlexGrid1.Rows - 1
            Memo_text = MSHFlexGrid1.get_TextMatrix(i, 5)
            memodatka = MSHFlexGrid1.get_TextMatrix(i, 7)

            Select Case memodatka
                Case "1"
                    If Memo_text <> "" Then
                        If Len(Memo_text) > 50 Then
                            msg_errcode = "文字は50文字以内入力してください"
                            GoTo COMMON_DB_CATCH
                        End If
                    End If
                Case "2"
                    If Memo_text <> "" Then
                        If Len(Memo_text) > 10 Then
                            msg_errcode = "数値は10文字以内入力してください"
                            GoTo COMMON_DB_CATCH
                        End If
                        ' For example, a type "2" memo of "12a" passes the length check (3
                        ' characters) and fails here.
                        If IsNumeric(Memo_text) = False Then
                            msg_errcode = "数値を入力してください。"
                            GoTo COMMON_DB_CATCH
                        End If
                    End If
                Case Else
            End Select
        Next

        Return rtn

COMMON_DB_CATCH:
        MessageBox.Show(msg_errcode & "(E819)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        rtn = False

        Return rtn
    End Function

#End Region

    ''' <summary>
    ''' Any mouse release on PanelList hides the Text1 memo box.
    ''' </summary>
    Private Sub Panel3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelList.MouseUp
        Text1.Visible = False 'メモ非表示
    End Sub
#Region "----------画像選択呼び出し-----------------"

    ''' <summary>
    ''' Lets the user choose a file for the current attachment row. The dialog starts in
    ''' SetubiModule.FolderName when no file is shown, otherwise in the shown file's folder. If
    ''' PicView accepts the file and the path is new, column 4 and the icon are updated. If PicView
    ''' rejects it, any stored path is removed. Cancel changes nothing, and column 3 and Txt_File1–3
    ''' are never touched here.
    ''' </summary>
    Private Sub FilePicup()
        Dim FileType As Integer
        Dim Dialog As New OpenFileDialog()

        Dialog.Filter = "すべての画像ファイル(*.*)|*.*|ビットマップ(*.bmp)|*.bmp|JPEG(*.jpg)|*.jpg|TIF(*.tif)|*.tif|メタファイル(*.wmf)|*.wmf|アイコン(*.ico)|*.ico|GIF(*.gif)|*.gif|PNG(*.png)|*.png"
        Dialog.CheckFileExists = True
        Dialog.CheckPathExists = True
        If lblLinkFile.Text = Nothing Then
            Dialog.InitialDirectory = SetubiModule.FolderName
        Else
            Dialog.InitialDirectory = System.IO.Path.GetDirectoryName(lblLinkFile.Text)
        End If

        If Dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' FileType holds the path length; for example, a 130-character path is refused with
            ' E835 before anything is cleared.
            FileType = Len(Dialog.FileName)
            If FileType > 124 Then
                MessageBox.Show("ファイルのパスが長すぎます。" & vbCrLf & "読み込めませんでした。(E835)", "ファイル読込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Dialog.Dispose()
                Exit Sub
            End If

            Call Pic_Clear()
            If PicView(Dialog.FileName, 0) = True Then
                If MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 4) <> Dialog.FileName Then
                    MSHFlexGrid2.set_TextMatrix(MSHFlexGrid2.Row, 4, Dialog.FileName)
                    With MSHFlexGrid2
                        .Col = 2
                        .CellPicture = Nothing : .CellPicture = Picture5.Image
                    End With
                End If
            Else
                If MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 4) <> Nothing Then
                    LinkLabel1.Text = Nothing
                    lblLinkFile.Text = Nothing
                    MSHFlexGrid2.set_TextMatrix(MSHFlexGrid2.Row, 4, Nothing)
                    With MSHFlexGrid2
                        .Col = 2
                        .CellPicture = Nothing : .CellPicture = Picture4.Image
                    End With
                End If
            End If
        End If
        Dialog.Dispose()

    End Sub

#End Region
#Region "----------写真のPictureBoxをクリア-----------------"

    ''' <summary>
    ''' Hides the media panels and clears both link labels. If an image is loaded, it is disposed
    ''' and the box takes the PicBoxWidth by PicBoxHeight size; with no image, the box stays at 200
    ''' by 200.
    ''' </summary>
    Private Sub Pic_Clear()
        PictureBox1.Size = New Size(200, 200)
        AVPanel.Visible = False
        lblState2.Visible = False
        PicFileda.Visible = False
        PicVideo.Visible = False
        lblLinkFile.Text = Nothing
        LinkLabel1.Text = Nothing
        If PictureBox1.Image IsNot Nothing Then
            With PictureBox1
                .Image.Dispose()
                .Image = Nothing
            End With
            PictureBox1.Size = New Size(PicBoxWidth, PicBoxHeight)
        End If

    End Sub

#End Region

End Class
