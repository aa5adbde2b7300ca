' Fills the lists on this form: three flex grids get their header rows, the left grid is loaded
' from the 項目マスタ table, and the two combo boxes are loaded as parallel code and name lists from
' either 設備マスタ or 機器マスタ. Which master feeds the combos depends on whether Option1 or Option2 is
' checked. Before switching, each handler offers to save pending edits, which an enabled
' SaveButton signals, and then it reloads the combos and calls MSHFlexGrid_Hanten and Set_Form.
' Every query runs on the shared oConn connection. An empty master table disables the controls
' that depend on it.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Friend Class Frm_KAlloc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Combo1 holds codes and Combo2 holds names, added in the same loop, so the same index in both
    ''' refers to the same master record.
    ''' </summary>
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents SaveButton As System.Windows.Forms.Button
    Public WithEvents CancellButton As System.Windows.Forms.Button
    Public WithEvents AddListB As System.Windows.Forms.Button
    ''' <summary>
    ''' Its text is put into the unsaved-changes prompt in both option handlers.
    ''' </summary>
    Public WithEvents Lbl_klist As System.Windows.Forms.Label

    ''' <summary>
    ''' Passed as the third argument to MSHFlexGrid_Hanten by both option handlers; no code in this
    ''' file assigns it.
    ''' </summary>
    Private GridRow1 As Integer ''テキストボックスより
    ''' <summary>
    ''' Two-element arrays (indexes 0 and 1). Option1 resets both entries of GridRow2 and GridRow3
    ''' to 0 when it takes effect.
    ''' </summary>
    Private GridRow2(1) As Integer
    Private GridRow3(1) As Integer
    '----------------------------------------------------------------------------
    ' モジュール名     : MsGrid_Title1
    ' 機能            : 帳票項目一覧タイトル設定(左グリッド)
    '
    '----------------------------------------------------------------------------
    Private Sub MsGrid_Title1()

        ' Builds the header row of MSHFlexGrid1. The grid is hidden while its properties change
        ' and shown again at the end, so it is drawn once with its final layout.
        Me.SuspendLayout()
        With MSHFlexGrid1
            .Visible = False

            .BackColorBkg = System.Drawing.Color.White
            .FixedRows = 1
            ' Seven columns. Columns 0 and 6 get width 0 below, so only columns 1 to 5 are
            ' visible; Set_Form1 writes the raw data type number into column 6.
            .Cols = 7
            ' With FixedRows = 1, setting Rows = 1 leaves only the header and drops any data rows
            ' loaded earlier.
            .Rows = 1
            ' Row 0 is made current so each following .Col/.Text pair writes a header caption, and
            ' CellForeColor, CellBackColor and CellFontBold apply to that one current cell.
            .Row = 0

            'フォント・罫線
            .FontFixed = New System.Drawing.Font("ＭＳ Ｐゴシック", 11)
            .Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = System.Drawing.Color.Black

            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridInset
            ' --- 固定セルの表示形式
            .set_FixedAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            '値       定数                             説明
            '0        flexAlignLeftTop                 左上
            '1        flexAlignLeftCenter            左中央
            '2        flexAlignLeftBottom             左下
            '3        flexAlignCenterTop             中央上
            '4        flexAlignCenterCenter     中央中央
            '5        flexAlignCenterBottom     中央下
            '6        flexAlignRightTop           右上
            '7        flexAlignRightCenter     右中央
            '8        flexAlignRightBottom     右下
            '9        flexAlignGeneral               規定値
            '10       flexAlignLeftBaseline     左ベースライン1
            '11       flexAlignCenterBaseline     中央ベースライン
            '12       flexAlignRightBaseline     右ベースライン
            '注意：9の規定値は文字列には左揃え、数値には右揃え、論理値と日付および定数値は中央揃

            .set_RowHeight(0, 400)      '行の高さ
            ' 列幅 
            .set_ColWidth(0, 0)
            ' Widths are in twips, as the flex grid uses them; a width of 0 hides a column while
            ' it keeps its data.
            .set_ColWidth(1, 1000)
            .set_ColWidth(2, 2400)
            .set_ColWidth(3, 1000)
            .set_ColWidth(4, 1000)
            .set_ColWidth(5, 1500)
            ' Column 6 has zero width, so the numeric data type stays out of view next to its text
            ' label in column 5.
            .set_ColWidth(6, 0)
            .RowHeightMin = 290
            'コード
            .Col = 1
            .Text = "　コード"
            .set_ColAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            ' Header captions are bold only when MajoVer equals 5; otherwise they use the
            ' FontFixed font as set.
            If MajoVer = 5 Then .CellFontBold = True
            '項目名
            .Col = 2
            .Text = "　　項目名"
            .set_ColAlignment(2, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '単位
            .Col = 3
            .Text = "　単　位"
            .set_ColAlignment(3, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '位置
            .Col = 4
            .Text = "　位　置"
            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            'データ型
            .Col = 5
            .Text = "　　データ型"
            .set_ColAlignment(5, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '非表示列
            .set_TextMatrix(0, 6, "")
            .set_ColAlignment(6, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .Visible = True
        End With
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Builds the header of MSHFlexGrid2 in the same sequence as MsGrid_Title1: hide the grid,
    ''' reset to the header row, set fonts and widths, write captions, then show it. There are ten
    ''' columns: order, code, branch number, detail name, name, unit, position, data type, and a
    ''' hidden column 9.
    ''' </summary>
    Private Sub MsGrid_Title2()

        Me.SuspendLayout()
        With MSHFlexGrid2
            .Visible = False

            .BackColorBkg = System.Drawing.Color.White
            .FixedRows = 1
            .Cols = 10
            .Rows = 1
            .Row = 0

            'フォント・罫線
            .FontFixed = New System.Drawing.Font("ＭＳ Ｐゴシック", 11)
            .Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = System.Drawing.Color.Black

            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridInset
            ' --- 固定セルの表示形式
            .set_FixedAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            '値       定数                             説明
            '0        flexAlignLeftTop                 左上
            '1        flexAlignLeftCenter            左中央
            '2        flexAlignLeftBottom             左下
            '3        flexAlignCenterTop             中央上
            '4        flexAlignCenterCenter     中央中央
            '5        flexAlignCenterBottom     中央下
            '6        flexAlignRightTop           右上
            '7        flexAlignRightCenter     右中央
            '8        flexAlignRightBottom     右下
            '9        flexAlignGeneral               規定値
            '10       flexAlignLeftBaseline     左ベースライン1
            '11       flexAlignCenterBaseline     中央ベースライン
            '12       flexAlignRightBaseline     右ベースライン
            '注意：9の規定値は文字列には左揃え、数値には右揃え、論理値と日付および定数値は中央揃

            .set_RowHeight(0, 400)      '行の高さ
            ' 列幅 
            .set_ColWidth(0, 0)
            .set_ColWidth(1, 600)
            .set_ColWidth(2, 950)
            .set_ColWidth(3, 600)
            .set_ColWidth(4, 2800)
            .set_ColWidth(5, 2400)
            .set_ColWidth(6, 1000)
            .set_ColWidth(7, 1000)
            .set_ColWidth(8, 1500)
            ' Columns 0 and 9 have zero width, so eight columns are visible.
            .set_ColWidth(9, 0)
            .RowHeightMin = 290

            '順番
            .Col = 1
            .Text = "順番"
            .set_ColAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            'コード
            .Col = 2
            .Text = "　コード"
            .set_ColAlignment(2, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            ''枝番
            .Col = 3
            .Text = "枝番"
            .set_ColAlignment(3, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '項目名(詳細名)
            .Col = 4
            .Text = "　　項目名(詳細名)"
            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '項目名
            .Col = 5
            .Text = "　　項目名"
            .set_ColAlignment(5, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '単位
            .Col = 6
            .Text = "　単　位"
            .set_ColAlignment(6, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '位置
            .Col = 7
            .Text = "　位　置"
            .set_ColAlignment(7, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            'データ型
            .Col = 8
            .Text = "　　データ型"
            .set_ColAlignment(8, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '非表示列
            .Col = 9
            ' Column 9 gets no caption but is still colored white on green, and its caption is
            ' never made bold.
            .Text = Nothing
            .set_ColAlignment(9, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            .Visible = True
        End With
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Builds the header of MSHFlexGrid3 with the same ten-column layout as MSHFlexGrid2, so a row
    ''' keeps the same column indexes in either grid. Only columns 1 to 4 are given width here.
    ''' </summary>
    Private Sub MsGrid_Title3()

        Me.SuspendLayout()
        With MSHFlexGrid3
            .Visible = False

            .BackColorBkg = System.Drawing.Color.White
            .FixedRows = 1
            .Cols = 10
            .Rows = 1
            .Row = 0

            'フォント・罫線
            .FontFixed = New System.Drawing.Font("ＭＳ Ｐゴシック", 11)
            .Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = System.Drawing.Color.Black

            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridInset
            ' --- 固定セルの表示形式
            .set_FixedAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            '値       定数                             説明
            '0        flexAlignLeftTop                 左上
            '1        flexAlignLeftCenter            左中央
            '2        flexAlignLeftBottom             左下
            '3        flexAlignCenterTop             中央上
            '4        flexAlignCenterCenter     中央中央
            '5        flexAlignCenterBottom     中央下
            '6        flexAlignRightTop           右上
            '7        flexAlignRightCenter     右中央
            '8        flexAlignRightBottom     右下
            '9        flexAlignGeneral               規定値
            '10       flexAlignLeftBaseline     左ベースライン1
            '11       flexAlignCenterBaseline     中央ベースライン
            '12       flexAlignRightBaseline     右ベースライン
            '注意：9の規定値は文字列には左揃え、数値には右揃え、論理値と日付および定数値は中央揃

            .set_RowHeight(0, 400)      '行の高さ
            ' 列幅 
            .set_ColWidth(0, 0)
            .set_ColWidth(1, 600)
            .set_ColWidth(2, 950)
            .set_ColWidth(3, 600)
            ' Column 4 is wider than in MSHFlexGrid2 and takes the space of columns 5 to 8, which
            ' are zero width here.
            .set_ColWidth(4, 3200)
            .set_ColWidth(5, 0)
            .set_ColWidth(6, 0)

            .set_ColWidth(7, 0)
            .set_ColWidth(8, 0)
            .set_ColWidth(9, 0)
            .RowHeightMin = 290

            '順番
            .Col = 1
            .Text = "順番"
            .set_ColAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            'コード
            .Col = 2
            .Text = "　コード"
            .set_ColAlignment(2, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            ''枝番
            .Col = 3
            .Text = "枝番"
            .set_ColAlignment(3, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '項目名(詳細名)
            .Col = 4
            .Text = " ファイル・画像型項目名(詳細名)"
            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            '項目名
            .Col = 5
            ' Columns 5 to 8 get no caption and no colors. They exist only so that the column
            ' count matches MSHFlexGrid2.
            .Text = Nothing
            .set_ColAlignment(5, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            '単位
            .Col = 6
            .Text = Nothing
            .set_ColAlignment(6, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            '位置
            .Col = 7
            .Text = Nothing
            .set_ColAlignment(7, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            'データ型
            .Col = 8
            .Text = Nothing
            .set_ColAlignment(8, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            '非表示列
            .Col = 9
            .Text = Nothing
            .set_ColAlignment(9, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            ' These colors apply only to the current cell, column 9, like the last header cell of
            ' MSHFlexGrid2.
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            .Visible = True
        End With
        Me.ResumeLayout(False)

    End Sub

    '----------------------------------------------------------------------------
    ' モジュール名        : Set_Form1
    ' 機能               : 項目マスタ一覧をセット
    '----------------------------------------------------------------------------
    Private Sub Set_Form1()

        Dim I As Short
        Dim KCol As Integer
        Dim ItemAdapter As New OleDb.OleDbDataAdapter
        Dim ItemTbl As New DataTable
        Dim TmpCmd As OleDb.OleDbCommand
        ' The command is created before the Try block. The disposal calls at the end run after the
        ' Try/Catch, whether the load succeeded or failed.
        TmpCmd = oConn.CreateCommand
        Try
            ' SELECT * is read by position below: item 0 is the code, 1 the name, 2 the unit, 3
            ' the position and 4 the data type. The mapping therefore depends on the table's
            ' column order.
            TmpCmd.CommandText = "SELECT * FROM 項目マスタ ORDER BY 項目マスタ.項目コード"
            ItemAdapter.SelectCommand = TmpCmd
            ItemAdapter.Fill(ItemTbl)
            If ItemTbl.Rows.Count > 0 Then
                With MSHFlexGrid1
                    ' Resets the grid to the header, then appends one row per record. Row is moved
                    ' to the new last row so the .Col/.Text writes fill that row.
                    .Rows = 1
                    .Visible = False
                    For I = 0 To ItemTbl.Rows.Count - 1     'レコードカウントセット
                        .Rows = .Rows + 1
                        .Row = .Rows - 1
                        .Col = 1
                        ' Option Strict Off lets the field value be assigned to Text through
                        ' implicit conversion.
                        .Text = ItemTbl.Rows(I).Item(0)      'コード
                        .Col = 2 '項目名称
                        .Text = ItemTbl.Rows(I).Item(1)
                        .Col = 3
                        ' A null unit leaves the cell empty.
                        If IsDBNull(ItemTbl.Rows(I).Item(2)) Then ''単位）
                            .Text = Nothing
                        Else
                            .Text = ItemTbl.Rows(I).Item(2)     '単位
                        End If

                        .Col = 4
                        If IsDBNull(ItemTbl.Rows(I).Item(3)) Then
                            ' A null position becomes 99, which falls through to Case Else and
                            ' shows a single space. For example, a stored 2 shows 中央揃え, while null
                            ' or 7 shows " ".
                            KCol = 99
                        Else
                            ' The database value is converted implicitly to Integer before the
                            ' Select Case.
                            KCol = ItemTbl.Rows(I).Item(3)     '位置
                        End If
                        Select Case KCol
                            Case 0
                                .Text = "左揃え"
                            Case 1
                                .Text = "右揃え"
                            Case 2
                                .Text = "中央揃え"
                            Case 3
                                .Text = "大項目"
                            Case 4
                                .Text = "小項目"
                            Case Else
                                .Text = " "
                        End Select
                        .Col = 5
                        ' Data type codes 1 to 10 map to labels. Null uses the same 99 sentinel,
                        ' and null, 0 or any other code shows a single space.
                        If IsDBNull(ItemTbl.Rows(I).Item(4)) Then
                            KCol = 99
                        Else
                            KCol = ItemTbl.Rows(I).Item(4)     'データ型
                        End If
                        Select Case KCol
                            Case 1
                                .Text = "テキスト型"
                            Case 2
                                .Text = "数値型"
                            Case 3
                                .Text = "ファイル型"
                            Case 4
                                .Text = "画像型"
                            Case 5
                                .Text = "年月日"
                            Case 6
                                .Text = "年月"
                            Case 7
                                .Text = "月日"
                            Case 8
                                .Text = "時分秒"
                            Case 9
                                .Text = "時分"
                            Case 10
                                .Text = "分秒"
                            Case Else
                                .Text = " "
                        End Select

                        ' Column 6 gets the unconverted data type value, or a space when it is
                        ' null, so the numeric code sits in the same row as its label.
                        .Col = 6
                        If IsDBNull(ItemTbl.Rows(I).Item(4)) Then
                            .Text = " "
                        Else
                            .Text = ItemTbl.Rows(I).Item(4)     'データ型
                        End If

                    Next I
                    .Visible = True
                End With
                ' The grid and AddListB are enabled only when at least one record was loaded.
                MSHFlexGrid1.Enabled = True
                AddListB.Enabled = True
            Else    'レコードが無いときの処理
                ' With no records, all three grids are cut back to their header rows and disabled,
                ' and AddListB is disabled, so nothing can be added from an empty list.
                MSHFlexGrid1.Rows = 1
                MSHFlexGrid1.Enabled = False

                MSHFlexGrid2.Rows = 1
                MSHFlexGrid2.Enabled = False

                MSHFlexGrid3.Rows = 1
                MSHFlexGrid3.Enabled = False

                AddListB.Enabled = False

            End If
            With MSHFlexGrid1

                ' Rows > 1 means at least one data row exists. This block runs only when the Try
                ' body reaches it, so an exception skips the sort and the count.
                If .Rows > 1 Then
                    .Visible = False
                    .FixedRows = 1
                    .Col = 1
                    ' Sort = 1 orders the data rows ascending on the current column, column 1, the
                    ' code. The fixed header row stays in place.
                    .Sort = 1   'コード順
                    .TopRow = 1
                    ' Scroll bars depend on the row count, header included. For example, Rows = 7
                    ' (six records) shows no scroll bar, while Rows = 8 (seven records) shows a
                    ' vertical one.
                    If .Rows < 8 Then
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                    Else
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical 'スクロールバー
                    End If
                    .Visible = True
                    ' The count excludes the header row. For example, Rows = 12 shows "( 11 件 )".
                    lblGrid1.Text = "( " & .Rows - 1 & " 件 )"

                End If
            End With

            TextBox2.Focus()

        Catch ex As Exception
            Dim ErrMsg As String
            ' Code E501 marks a failure in this item load. The exception text is appended below
            ' it.
            ErrMsg = "内部処理ｴﾗｰが発生しました。(E501)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ItemTbl.Dispose()
        ItemAdapter.Dispose()
        TmpCmd.Dispose()

    End Sub

    '----------------------------------------------------------------------------
    ' モジュール名        : Option1_CheckedChanged
    '----------------------------------------------------------------------------
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        ' CheckedChanged fires both for the button being unchecked and for the one being checked.
        ' This guard makes the handler act only for the newly checked button, so the work runs
        ' once per switch.
        If Option1.Checked Then
            Dim ErrMsg As String

            ' An enabled SaveButton is used as the sign of unsaved edits, and the prompt names the
            ' list from Lbl_klist.
            If SaveButton.Enabled Then
                ErrMsg = Lbl_klist.Text & "は変更されています。" & vbCrLf & "保存しますか？"
                If MessageBox.Show(ErrMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                 ) = System.Windows.Forms.DialogResult.Yes Then '保存する場合 
                    ' Yes saves through HozonK before the combo lists are replaced. No only
                    ' disables Save and Cancel, so the pending edits are no longer offered for
                    ' saving.
                    HozonK()
                Else
                    SaveButton.Enabled = False
                    CancellButton.Enabled = False
                End If
            End If

            ' Both entries of GridRow2 and GridRow3 are reset to 0 before the lists are reloaded.
            GridRow2(0) = 0
            GridRow2(1) = 0

            GridRow3(0) = 0
            GridRow3(1) = 0

            '設備リストセット
            ComboS_Set()


            ' The order is: reload the combos with ComboS_Set, then call MSHFlexGrid_Hanten on
            ' MSHFlexGrid1 with 0 and GridRow1, then call Set_Form.
            MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)

            Set_Form()
        End If
    End Sub
    '----------------------------------------------------------------------------
    ' モジュール名        : Option2_CheckedChanged
    '----------------------------------------------------------------------------
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
        ' Same flow as Option1_CheckedChanged, but it saves with HozonS and loads the combos from
        ' 機器マスタ via ComboK_Set. This handler does not reset GridRow2 or GridRow3.
        If Option2.Checked Then
            Dim ErrMsg As String

            ' The same unsaved-changes check as Option1, driven by SaveButton.Enabled and worded
            ' with Lbl_klist.
            If SaveButton.Enabled Then
                ErrMsg = Lbl_klist.Text & "は変更されています。" & vbCrLf & "保存しますか？"
                If MessageBox.Show(ErrMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                 ) = System.Windows.Forms.DialogResult.Yes Then '保存する場合 
                    HozonS()
                Else
                    SaveButton.Enabled = False
                    CancellButton.Enabled = False
                End If
            End If
            '機器リストセット
            ComboK_Set()

            ' Called with the same arguments as in Option1, after the combos are reloaded and
            ' before Set_Form.
            MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
            Set_Form()
        End If
    End Sub
    '----------------------------------------------------------------------------
    ' モジュール名        : ComboS_Set
    ' 機能               : 設備マスタ一覧をコンボにセット
    '----------------------------------------------------------------------------
    Private Sub ComboS_Set()

        Dim I As Integer
        Dim TmpCmd As OleDb.OleDbCommand
        Dim Fom_Adapter As New OleDb.OleDbDataAdapter
        Dim FormTbl As New DataTable

        ' Both combos are cleared first. If the query fails or returns nothing, they stay empty
        ' and the Else branch below disables them.
        Combo1.Items.Clear()
        Combo2.Items.Clear()
        TmpCmd = oConn.CreateCommand
        Try
            ' Only the code and name columns are read. The ORDER BY keeps both combos in code
            ' order.
            TmpCmd.CommandText = "SELECT 設備マスタ.コード, 設備マスタ.名称 FROM 設備マスタ ORDER BY 設備マスタ.コード"
            Fom_Adapter.SelectCommand = TmpCmd
            Fom_Adapter.Fill(FormTbl)
            If FormTbl.Rows.Count > 0 Then
                For I = 0 To FormTbl.Rows.Count - 1
                    ' Each record adds its code to Combo1 and its name to Combo2 in the same
                    ' iteration, so the two lists always have equal length and matching indexes.
                    Combo1.Items.Add(FormTbl.Rows(I).Item(0)) 'コード
                    Combo2.Items.Add(FormTbl.Rows(I).Item(1)) '名称
                Next I
            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ' Code E502 marks a failure loading 設備マスタ. Because the combos were cleared first, the
            ' count check below still runs and disables them.
            ErrMsg = "内部処理ｴﾗｰが発生しました。(E502)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        FormTbl.Dispose()
        Fom_Adapter.Dispose()
        TmpCmd.Dispose()

        '項目数によりコンボのドロップダウン数変更
        If Combo1.Items.Count > 0 Then
            ' The drop-down height is capped at 10 items. For example, 25 records show 10 at a
            ' time, and 4 records show exactly 4.
            If Combo1.Items.Count > 10 Then
                Combo1.MaxDropDownItems = 10
                Combo2.MaxDropDownItems = 10
            Else
                Combo1.MaxDropDownItems = Combo1.Items.Count
                Combo2.MaxDropDownItems = Combo2.Items.Count
            End If
            Combo1.Enabled = True
            Combo2.Enabled = True
            AddListB.Enabled = True
            ' The first record is selected in both combos so a code and its name are shown from
            ' the start.
            Combo1.SelectedIndex = 0
            Combo2.SelectedIndex = 0
        Else
            ' With no records, both combos and AddListB are disabled, and MSHFlexGrid2 and
            ' MSHFlexGrid3 are cut back to their header rows.
            Combo1.Enabled = False
            Combo2.Enabled = False
            AddListB.Enabled = False
            MSHFlexGrid2.Rows = 1
            MSHFlexGrid3.Rows = 1

        End If

    End Sub

    '----------------------------------------------------------------------------
    ' モジュール名        : ComboK_Set
    ' 機能               : 機器マスタ一覧をコンボにセット
    '----------------------------------------------------------------------------
    Private Sub ComboK_Set()
        ' Same steps as ComboS_Set, but it reads 機器マスタ and reports failures as E503.
        Dim I As Integer
        Dim TmpCmd As OleDb.OleDbCommand
        Dim Kiki_Adapter As New OleDb.OleDbDataAdapter
        Dim KikiTbl As New DataTable


        ' Clearing first means a failed or empty query leaves both combos empty, which leads to
        ' the disabled state below.
        Combo1.Items.Clear()
        Combo2.Items.Clear()
        TmpCmd = oConn.CreateCommand
        Try
            TmpCmd.CommandText = "SELECT 機器マスタ.コード, 機器マスタ.名称 FROM 機器マスタ ORDER BY 機器マスタ.コード"
            Kiki_Adapter.SelectCommand = TmpCmd
            Kiki_Adapter.Fill(KikiTbl)
            If KikiTbl.Rows.Count > 0 Then
                For I = 0 To KikiTbl.Rows.Count - 1
                    ' Codes and names are added together per record, so index i in Combo1 and
                    ' Combo2 refers to the same 機器マスタ row.
                    Combo1.Items.Add(KikiTbl.Rows(I).Item(0)) 'コード
                    Combo2.Items.Add(KikiTbl.Rows(I).Item(1)) '名称
                Next I

            End If
        Catch ex As Exception
            Dim ErrMsg As String
            ErrMsg = "内部処理ｴﾗｰが発生しました。(E503)" & vbCrLf & ex.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        KikiTbl.Dispose()
        Kiki_Adapter.Dispose()
        TmpCmd.Dispose()

        '項目数によりコンボのドロップダウン数変更
        If Combo1.Items.Count > 0 Then
            ' Cap of 10 drop-down items, the same as ComboS_Set; smaller lists show all their
            ' items.
            If Combo1.Items.Count > 10 Then
                Combo1.MaxDropDownItems = 10
                Combo2.MaxDropDownItems = 10

            Else
                Combo1.MaxDropDownItems = Combo1.Items.Count
                Combo2.MaxDropDownItems = Combo2.Items.Count
            End If
            Combo1.Enabled = True
            Combo2.Enabled = True
            AddListB.Enabled = True
            ' Selecting index 0 in both keeps the code and name combos pointing at the same first
            ' record.
            Combo1.SelectedIndex = 0
            Combo2.SelectedIndex = 0
        Else
            ' An empty 機器マスタ disables the combos and AddListB and leaves MSHFlexGrid2 and
            ' MSHFlexGrid3 with only their header rows.
            Combo1.Enabled = False
            Combo2.Enabled = False
            AddListB.Enabled = False
            MSHFlexGrid2.Rows = 1
            MSHFlexGrid3.Rows = 1

        End If

    End Sub


End Class
