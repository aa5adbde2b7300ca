' Fills a history grid from a query result, lets the user drag a panel by its body, and runs
' deferred work from a timer. SearchSet_Form appends one grid row per DataTable row, turning
' DBNull into empty text, or "0" for the memo column. It then sets fixed rows, scroll bars, the
' highlighted row and the row count, and either shows the first record on the card or clears the
' card. Timer1_Tick polls Msgflg_R: 1 loads the combos, shows the initial form and makes its
' controls visible; 3 highlights and previews the first row of MSHFlexGrid2. Each handled value
' resets the flag to 0, so the work runs once per request.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports System.Data
Imports System.Drawing.Color
Imports FELedger.SetubiModule
Imports FELedger.DB

Partial Friend Class Frm_Rireki
	Inherits System.Windows.Forms.Form

    ''20090914 UpdFrame_MouseMove1名変更 ↓　　追加

    Private Sub SearchSet_Form(ByVal searchRs As DataTable)

        Dim i As Integer
        ' j is counted separately from the grid's existing rows, so records land in rows 1 to n
        ' only when the grid holds just its header row on entry.
        Dim j As Integer = 0

        Try
            If searchRs.Rows.Count > 0 Then

                For i = 0 To searchRs.Rows.Count - 1
                    j += 1
                    With MSHFlexGrid1
                        ' The grid is hidden while each row is written and shown again at the end
                        ' of that row.
                        .Visible = False
                        ' The grid grows by one row and j selects it, so the following .Col/.Text
                        ' pairs write into the new row.
                        .Rows = .Rows + 1
                        .Row = j
                        .ForeColor = Color.Black

                        .Col = 1
                        ' Columns 1 to 5 have no DBNull check; a null there cannot convert to
                        ' text, so the Catch below ends the fill at that row.
                        .Text = searchRs.Rows(i).Item("履歴コード")

                        .Col = 2
                        .Text = searchRs.Rows(i).Item("日付1")

                        .Col = 3
                        .ColAlignment(3) = 1
                        .Text = searchRs.Rows(i).Item("題名")

                        .Col = 4
                        .Text = searchRs.Rows(i).Item("施設コード")

                        .Col = 5
                        .Text = searchRs.Rows(i).Item("設備コード")

                        .Col = 6
                        If IsDBNull(searchRs.Rows(i).Item("機器コード")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("機器コード")
                        End If

                        .Col = 7
                        If IsDBNull(searchRs.Rows(i).Item("種別コード")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("種別コード")
                        End If

                        .Col = 8
                        If IsDBNull(searchRs.Rows(i).Item("日付2")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("日付2")
                            ' A value that renders as bare midnight is shown as blank, the same as
                            ' no date.
                            If .Text = "0:00:00" Then
                                .Text = vbNullString
                            End If
                        End If

                        .Col = 9
                        If IsDBNull(searchRs.Rows(i).Item("時間1")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("時間1")
                        End If

                        .Col = 10
                        If IsDBNull(searchRs.Rows(i).Item("時間2")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("時間2")
                        End If

                        .Col = 11
                        If IsDBNull(searchRs.Rows(i).Item("メモ")) Then
                            ' A null memo shows "0" rather than blank, unlike the other optional
                            ' columns.
                            .Text = "0"
                        Else
                            .Text = searchRs.Rows(i).Item("メモ")
                        End If

                        .Col = 12
                        If IsDBNull(searchRs.Rows(i).Item("ファイル1")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("ファイル1")
                        End If

                        .Col = 13
                        If IsDBNull(searchRs.Rows(i).Item("ファイル2")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("ファイル2")
                        End If

                        .Col = 14
                        If IsDBNull(searchRs.Rows(i).Item("ファイル3")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("ファイル3")
                        End If

                        .Col = 15
                        If IsDBNull(searchRs.Rows(i).Item("リンク1")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("リンク1")
                        End If

                        .Col = 16
                        If IsDBNull(searchRs.Rows(i).Item("リンク2")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("リンク2")
                        End If

                        .Col = 17
                        If IsDBNull(searchRs.Rows(i).Item("リンク3")) Then
                            .Text = vbNullString
                        Else
                            .Text = searchRs.Rows(i).Item("リンク3")
                        End If

                        .Visible = True

                    End With
                Next

            End If
        Catch ex As Exception
            ' After the message, the code below still runs on whatever rows were added before the
            ' failure.
            MessageBox.Show("抽出失敗" & vbCrLf & "[" & ex.Message & "]", "データ検索", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        With MSHFlexGrid1
            ' More than one row means at least one data row under the header.
            If .Rows > 1 Then

                'Gridrow1保持
                If GridRow1 = 0 Then
                    ' GridRow1 keeps the selected row between searches; 0 means none yet, so the
                    ' first data row is used.
                    GridRow1 = 1
                End If

                .FixedRows = 1

                ' Up to 19 rows (header plus 18 records) need no scroll bar; for example, 25 rows
                ' turn on the vertical bar.
                If .Rows <= 19 Then
                    'スクロールバー非表示
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                Else
                    'スクロールバー表示
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                End If

                .SuspendLayout()
                ' Layout is suspended around the highlight so the grid redraws once.
                MSHFlexGrid_Hanten(MSHFlexGrid1, GridRow1, 0)
                .ResumeLayout(False)

                Text1.Focus()
                SearchButton.Enabled = True

            End If
            ' The header row is excluded from the count; for example, Rows = 6 shows "( 5 件 )".
            lblGrid.Text = "( " & CStr(.Rows - 1) & " 件 )"

        End With

        ' The current row is set to 1 before RCard_Set, even when GridRow1 highlights another row.
        If MSHFlexGrid1.Rows > 1 Then
            '先頭データをカード情報に表示
            MSHFlexGrid1.Row = 1
            RCard_Set()
        Else
            ' With no records, the card fields and the second data area are reset.
            Txt_Clear()
            Txt_Clear01()
            DmySet_Data2()
        End If

    End Sub

    Private Sub UpdFrame_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UpdFrame.MouseMove, UpdShape.MouseMove
        ' Sending WM_NCLBUTTONDOWN (&HA1) with HTCAPTION (2) after releasing capture makes Windows
        ' treat a left-button drag on UpdFrame or UpdShape as a title bar drag.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            'マウスメッセージを解放する
            Call ReleaseCapture()
            'マウスの場所をタイトルバーと通知する
            Call SendMessage(UpdFrame.Handle, &HA1, 2, 0)

        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' 0 means no request is pending, so the tick does nothing.
        If Msgflg_R = 0 Then
        Else
            If Msgflg_R = 1 Then
                ' ClickFlg stays False while the three combo loaders run and is set True again
                ' before Set_Form.
                ClickFlg = False          '20090901
                ' The flag is cleared before the work so that later ticks do not repeat it.
                Msgflg_R = 0
                Combo_Read()       ' 機器抽出
                ComboBreak_Read()
                Combo_ReadS()
                Txt_File1.Location = New Point(70, 40)

                IsInitializing = False
                ClickFlg = True       '20090901
                Set_Form()                ' 初期状態表示
                ' Sinfo_R is cleared only after Set_Form has run.
                Sinfo_R = Nothing
                ComboS1.Visible = True
                ComboB1.Visible = True
                ComboK1.Visible = True
                FirstB1.Visible = True
                FirstB2.Visible = True
                PrevB1.Visible = True
                PrevB2.Visible = True
                NextB1.Visible = True
                NextB2.Visible = True
                LastB1.Visible = True
                LastB2.Visible = True
                Text1.Visible = True
                MSHFlexGrid2.Visible = True

                Txt_File1.Visible = True
                Txt_File2.Visible = True
                Txt_File3.Visible = True

                ' The form is made visible only after the combos and initial display are loaded.
                Me.Visible = True
                Me.ResumeLayout(False)

            End If

            ' This is a separate If, but the branch above sets the flag to 0, so requests 1 and 3
            ' never both run in one tick.
            If Msgflg_R = 3 Then

                ' Later ticks fire at one-second intervals.
                Timer1.Interval = 1000
                Msgflg_R = 0

                With MSHFlexGrid2
                    If .Rows > 1 Then
                        ' And (not AndAlso) evaluates both tests; column 4 of row 1 must hold text
                        ' before it is passed to PicView.
                        If Not IsNothing(.TextMatrix(1, 4)) And .TextMatrix(1, 4) <> vbNullString Then
                            '一行目部分
                            .Row = 1
                            .Col = 2
                            ' &H8000000D is the OLE system highlight color, marking column 2 of
                            ' the first row.
                            .CellBackColor = System.Drawing.ColorTranslator.FromOle(&H8000000D)
                            ' The picture area is cleared before PicView loads the first row's
                            ' entry.
                            Call Pic_Clear()

                            PicView(.TextMatrix(1, 4), 0)

                        End If
                    End If
                End With
            End If
        End If
    End Sub

End Class
