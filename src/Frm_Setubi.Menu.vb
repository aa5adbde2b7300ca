' Translates between equipment subcategory codes and names through the shared OleDb connection
' oConn, and turns tree view selections into a pending selection that is applied to the form
' later. Each lookup shows a coded error box when the query throws and returns "(読込失敗)" in that
' case. SelectNode splits the selected node's path into the codes it stores in Sinfo_S, then sets
' Msgflg to 1. Timer1_Tick polls Msgflg and calls Init_Set, which reloads the combos, applies
' Sinfo_S.sicode and then clears Sinfo_S so each selection is applied only once.
Partial Friend Class Frm_Setubi
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
    '   ｼｽﾃﾑ小分類 検索処理
    '   <戻り値>　見つかったｼｽﾃﾑ小分類名
    '-------------------------------------------------------------------------------
    Private Function StbName_Kensaku(ByVal StbCode As String) As String
        Dim Adp As New OleDb.OleDbDataAdapter
        Dim Ds As New DataTable
        Dim Cmd As OleDb.OleDbCommand                       'SQLｺﾏﾝﾄﾞｵﾌﾞｼﾞｪｸﾄ
        Dim msg As String                               'ﾒｯｾｰｼﾞﾎﾞｯｸｽ用変数
        Dim Name As String
        ' Stays as the result when no row matches, so callers see the same text for "not found"
        ' and for a failed query.
        Name = "(読込失敗)"
        Cmd = oConn.CreateCommand

        'SQL文の設定
        Try
            Cmd.CommandText = "SELECT 設備小分類.詳細名 " & _
                              "FROM 設備小分類 WHERE 設備小分類.コード=?"
            ' OleDb binds "?" markers by position, so the parameter name is ignored; a Nothing
            ' code is sent as an empty string rather than as a missing value.
            Cmd.Parameters.AddWithValue("?", If(StbCode, String.Empty))
            Adp.SelectCommand = Cmd
            Adp.Fill(Ds)            '抽出したﾃﾞｰﾀの受渡し
            If Ds.Rows.Count > 0 Then
                ' Only the first row is used if several rows share the code; Item(0) is 詳細名, the
                ' single selected column.
                Name = Ds.Rows(0).Item(0)               'ﾚｺｰﾄﾞの小分類名を取出し
            End If
        Catch ex As Exception                           '例外が発生した時の処理
            msg = "データの読込みに失敗しました。(E720)" & vbCrLf & ex.Message
            MessageBox.Show(msg, "読込みｴﾗｰ", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs after the Catch, so the objects are disposed on success and on a handled failure
        ' alike; oConn itself stays open for the other lookups.
        Ds.Dispose()
        Adp.Dispose()               'ｵﾌﾞｼﾞｪｸﾄ開放
        Cmd.Dispose()               'ｵﾌﾞｼﾞｪｸﾄ開放
        StbName_Kensaku = Name
    End Function
    ''' <summary>
    ''' Appends to the table the caller passes in, so the caller must create it first; only
    ''' subcategories whose own 選択 and whose joined 機器マスタ row's 選択 are both 1 are returned.
    ''' </summary>
    Private Sub SkbRec_Open(ByRef SkbRs As DataTable)
        Dim Adp As New OleDb.OleDbDataAdapter
        Dim Cmd As OleDb.OleDbCommand                       'SQLｺﾏﾝﾄﾞｵﾌﾞｼﾞｪｸﾄ
        Dim msg As String                               'ﾒｯｾｰｼﾞﾎﾞｯｸｽ用変数

        Cmd = oConn.CreateCommand
        'SQL文の設定
        Try
            Cmd.CommandText = "SELECT 機器小分類.コード, 機器小分類.詳細名, 機器小分類.大分類コード, " & _
                              "機器マスタ.名称 FROM 機器小分類 INNER JOIN 機器マスタ ON " & _
                              "機器小分類.大分類コード = 機器マスタ.コード " & _
                              "WHERE 機器小分類.選択=1 AND 機器マスタ.選択=1"
            Adp.SelectCommand = Cmd
            ' Columns arrive in the order コード, 詳細名, 大分類コード, 名称, which is how callers must index
            ' them.
            Adp.Fill(SkbRs)                             '選択情報只のレコードセットを返す
        Catch ex As Exception                           '例外が発生した時の処理
            msg = "データの読込みに失敗しました。(E721)" & vbCrLf & ex.Message
            MessageBox.Show(msg, "読込みｴﾗｰ", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Adp.Dispose()               'ｵﾌﾞｼﾞｪｸﾄ開放
        Cmd.Dispose()               'ｵﾌﾞｼﾞｪｸﾄ開放
    End Sub
    '-------------------------------------------------------------------------------
    '   機器小分類 検索処理
    '   <戻り値>　見つかった機器小分類ｺｰﾄﾞ
    '-------------------------------------------------------------------------------
    Private Function SkbCode_Kensaku(ByVal SkbName As String) As String
        ' Reverse lookup, name to code; if two subcategories share a 詳細名, the first row the
        ' database returns wins, since the SQL sets no order.
        Dim Adp As New OleDb.OleDbDataAdapter
        Dim Ds As New DataTable
        Dim Cmd As OleDb.OleDbCommand                       'SQLｺﾏﾝﾄﾞｵﾌﾞｼﾞｪｸﾄ
        Dim msg As String                               'ﾒｯｾｰｼﾞﾎﾞｯｸｽ用変数
        Dim Code As String
        Code = "(読込失敗)"
        Cmd = oConn.CreateCommand
        'SQL文の設定
        Try
            Cmd.CommandText = "SELECT 機器小分類.コード " & _
                              "FROM 機器小分類 WHERE 機器小分類.詳細名=?"
            Cmd.Parameters.AddWithValue("?", If(SkbName, String.Empty))
            Adp.SelectCommand = Cmd
            Adp.Fill(Ds)                'ﾃﾞｰﾀの受渡し
            If Ds.Rows.Count > 0 Then
                Code = Ds.Rows(0).Item(0)               'ﾚｺｰﾄﾞの機器小分類ｺｰﾄﾞを取出し
            End If
        Catch ex As Exception                           '例外が発生した時の処理
            msg = "データの読込みに失敗しました。(E722)" & vbCrLf & ex.Message
            MessageBox.Show(msg, "読込みｴﾗｰ", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Ds.Dispose()
        Adp.Dispose()               'ｵﾌﾞｼﾞｪｸﾄ開放
        Cmd.Dispose()               'ｵﾌﾞｼﾞｪｸﾄ開放
        SkbCode_Kensaku = Code
    End Function
    '-------------------------------------------------------------------------------
    '   機器小分類 検索処理
    '   <戻り値>　見つかった機器小分類名
    '-------------------------------------------------------------------------------
    Private Function SkbName_Kensaku(ByVal SkbCode As String) As String
        ' Same shape as SkbCode_Kensaku in the other direction, code to name, reporting E723 on
        ' failure.
        Dim Adp As New OleDb.OleDbDataAdapter
        Dim Ds As New DataTable
        Dim Cmd As OleDb.OleDbCommand                       'SQLｺﾏﾝﾄﾞｵﾌﾞｼﾞｪｸﾄ
        Dim msg As String                               'ﾒｯｾｰｼﾞﾎﾞｯｸｽ用変数
        Dim Name As String
        Name = "(読込失敗)"
        Cmd = oConn.CreateCommand
        'SQL文の設定
        Try
            Cmd.CommandText = "SELECT 機器小分類.詳細名 " & _
                              "FROM 機器小分類 WHERE 機器小分類.コード=?"
            Cmd.Parameters.AddWithValue("?", If(SkbCode, String.Empty))
            Adp.SelectCommand = Cmd
            Adp.Fill(Ds)            '抽出したﾃﾞｰﾀの受渡し
            If Ds.Rows.Count > 0 Then
                Name = Ds.Rows(0).Item(0)               'ﾚｺｰﾄﾞの小分類名を取出し
            End If
        Catch ex As Exception                           '例外が発生した時の処理
            msg = "データの読込みに失敗しました。(E723)" & vbCrLf & ex.Message
            MessageBox.Show(msg, "読込みｴﾗｰ", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Ds.Dispose()
        Adp.Dispose()               'ｵﾌﾞｼﾞｪｸﾄ開放
        Cmd.Dispose()               'ｵﾌﾞｼﾞｪｸﾄ開放
        SkbName_Kensaku = Name
    End Function
    '------------------------------------------------------------------------
    '   ﾂﾘｰﾋﾞｭｰ選択処理(右ｸﾘｯｸ)
    '------------------------------------------------------------------------
    Private Sub TreeView1_MouseUp(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        ' Coordinates are in the tree's client space; GetNodeAt gives Nothing when the click lands
        ' on empty area.
        Dim pt As New System.Drawing.Point(e.X, e.Y)
        Dim nodeX As System.Windows.Forms.TreeNode = TreeView1.GetNodeAt(pt)

        ' The node is selected before the menu opens so that 「選択」 acts on the clicked node, not on
        ' one selected earlier; a click on empty area opens no menu.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Not nodeX Is Nothing Then
                TreeView1.SelectedNode = nodeX
                'ｺﾝﾃｸｽﾄ表示
                mnuStrip.Show(Me.TreeView1, pt)
            End If
        Else
            If Not IsNothing(nodeX) Then
                TreeView1.SelectedNode = nodeX
            End If
        End If
    End Sub
    '----------------------------------------------------------------------
    '   機能メニュー 「選択」をｸﾘｯｸ
    '----------------------------------------------------------------------
    Private Sub SelectMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectMenu.Click
        ' Tree selection is only recorded here; the form is refreshed later by Timer1_Tick.
        SelectNode()
    End Sub
    '----------------------------------------------------------------------
    '   ｾﾚｸﾄﾒｯｾｰｼﾞ
    '----------------------------------------------------------------------
    Private Sub SelectNode()
        Dim Code As String()
        Dim Code1 As String()
        Dim Code2 As String()

        ' Needs a selected node, because SelectedNode.Level is read directly. The ReDim sizes are
        ' replaced by Split's result. Example: FullPath "A\B\C" at level 2 gives {"A","B","C"}, so
        ' sicode comes from "A", secode from "B" and kicode from SkbCode_Kensaku("C"). Node text
        ' that contains "\" would shift these indexes.
        Select Case TreeView1.SelectedNode.Level
            Case 0                                      '選択ﾚﾍﾞﾙが0の場合
                ReDim Code(1)
                Code = Split(TreeView1.SelectedNode.FullPath, "\")
                Sinfo_S.sicode = SisCode_Kensaku(Code(0))
                ' Deeper codes are cleared so values from an earlier, deeper selection do not
                ' carry over.
                Sinfo_S.secode = Nothing
                Sinfo_S.kicode = Nothing
                Sinfo_S.arg = True
            Case 1                                      '選択ﾚﾍﾞﾙが1の場合
                ReDim Code1(2)
                Code1 = Split(TreeView1.SelectedNode.FullPath, "\")
                Sinfo_S.sicode = SisCode_Kensaku(Code1(0))
                Sinfo_S.secode = StbCode_Kensaku(Code1(1))
                Sinfo_S.kicode = Nothing
                Sinfo_S.arg = True
            Case 2                                      '選択ﾚﾍﾞﾙが2の場合
                ReDim Code2(3)
                Code2 = Split(TreeView1.SelectedNode.FullPath, "\")
                Sinfo_S.sicode = SisCode_Kensaku(Code2(0))
                Sinfo_S.secode = StbCode_Kensaku(Code2(1))
                Sinfo_S.kicode = SkbCode_Kensaku(Code2(2))
                Sinfo_S.arg = True
        End Select
        ' Signals Timer1_Tick to run Init_Set on its next tick; nodes deeper than level 2 still
        ' set the flag, leaving Sinfo_S unchanged.
        Msgflg = 1
    End Sub
    '----------------------------------------------------------------------
    '   画面ｸﾛｰｽﾞ処理
    '----------------------------------------------------------------------
    Private Sub CloseButton_Click(ByVal eventSender As System.Object, _
                          ByVal eventArgs As System.EventArgs) Handles CloseButton.Click
        Me.Close()               '画面ｸﾛｰｽﾞ
    End Sub

    Private Sub Label3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Collapses the left tree panel and unchecks the matching MDIFEL toolbar button; the form
        ' goes to 874x700 either way, and MDIFEL is resized only when this form was maximized.
        PanelLeft.Visible = False
        Splitter1.Visible = False
        MDIFEL.ToolStripButton1.Checked = False
        If Me.WindowState = FormWindowState.Maximized Then
            Me.Size = New Size(874, 700)
            MDIFEL.Size = New Size(878, 786)
        Else
            Me.Size = New Size(874, 700)
        End If
    End Sub
    Private Sub Label3_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.MouseHover
        ' Hover highlight, undone by Label3_MouseLeave, which restores LightYellow.
        Label3.BorderStyle = BorderStyle.FixedSingle
        Label3.BackColor = Color.LightSteelBlue
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.BorderStyle = BorderStyle.None
        Label3.BackColor = Color.LightYellow
    End Sub
    '----------------------------------------------------------------------
    '   ﾀｲﾏｰｲﾍﾞﾝﾄ処理
    '----------------------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Msgflg works as a one-slot request: each handled case sets it back to 0 so its action
        ' runs once, and 0 means nothing is pending.
        With MSHFlexGrid2
            Select Case Msgflg
                Case 0
                Case 1
                    Msgflg = 0
                    ' When another MDI child is active this form is brought forward instead, and
                    ' because the flag is already 0, Init_Set does not run for that request.
                    If MDIFEL.ActiveMdiChild.Name <> "Frm_Setubi" Then
                        Me.Activate()
                    Else
                        Init_Set()
                    End If
                Case 2
                    Msgflg = 0
                    ' Row 0 is the header, so Rows > 1 means at least one data row; column 5 of
                    ' the first data row is passed to PicView after Pic_Clear.
                    If .Rows > 1 Then
                        ' A String compared with Nothing is treated as "", so an empty cell also
                        ' skips the picture.
                        If Not IsNothing(.TextMatrix(1, 5)) And _
                        .TextMatrix(1, 5) <> Nothing Then
                            Pic_Clear()
                            Call PicView(.TextMatrix(1, 5), 0)
                        End If
                    End If
                Case 3
                    ' Selects all of Text1's text once and sets the timer to 1000 ms for the ticks
                    ' that follow.
                    Text1.SelectAll()
                    Timer1.Interval = 1000
                    Msgflg = 0
            End Select
        End With
    End Sub

    Private Sub Init_Set()
        ' Flags are reset before Combo_Read so combo change events raised during the reload are
        ' not treated as user edits.
        ClickFlg = False
        Changeflg = False
        Combo_Read()            'ｺﾝﾎﾞﾎﾞｯｸｽに系統名を配置する処理
        If ComboS.Items.Count > 0 Then
            If Not IsNothing(Sinfo_S.sicode) Then
                ' The code is applied by setting its text; if the text does not read back as the
                ' same code, the pending selection is discarded rather than left half-applied.
                ComboSC.Text = Sinfo_S.sicode
                If ComboSC.Text <> Sinfo_S.sicode Then
                    Sinfo_S.arg = False
                    Sinfo_S.sicode = Nothing
                    Sinfo_S.secode = Nothing
                    Sinfo_S.kicode = Nothing
                End If
                ' ComboS and ComboSC are kept on the same index, the name list following the code
                ' list, before Form_Set fills the form; with no pending code, both start at their
                ' first item.
                If ComboSC.SelectedIndex > -1 Then
                    ComboS.SelectedIndex = ComboSC.SelectedIndex
                    Form_Set()          'ﾌｫｰﾑのｾｯﾄ
                End If
            Else
                ComboS.SelectedIndex = 0
                ComboSC.SelectedIndex = 0
                Form_Set()          'ﾌｫｰﾑのｾｯﾄ
            End If
        End If

        'ﾄｸﾞﾙｷｰのアクセス禁止
        Text1.Visible = False
        DTPicker1.Checked = False
        'ｺﾝﾎﾞﾎﾞｯｸｽ/ｺﾏﾝﾄﾞﾎﾞﾀﾝ/ﾗﾍﾞﾙのｱｸｾｽ許可
        ComboS.Visible = True               '系統ｺﾝﾎﾞを利用可能にする
        ComboN1.Visible = True              '設備コードｺﾝﾎﾞを利用可能にする
        ComboN2.Visible = True              '設備名称ｺﾝﾎﾞを利用可能にする
        FirstB1.Visible = True              '先頭ﾎﾞﾀﾝを利用可能にする
        FirstB2.Visible = True
        PrevB1.Visible = True              '前戻りﾎﾞﾀﾝを利用可能にする
        PrevB2.Visible = True
        NextB1.Visible = True              '次送りﾎﾞﾀﾝを利用可能にする
        NextB2.Visible = True
        LastB1.Visible = True              '最後尾ﾎﾞﾀﾝを利用可能にする
        LastB2.Visible = True

        ' Cleared unconditionally so a tree selection is applied at most once, even when it was
        ' already consumed above.
        Sinfo_S.arg = False
        Sinfo_S.sicode = Nothing
        Sinfo_S.secode = Nothing
        Sinfo_S.kicode = Nothing
        Me.Visible = True                                   '画面表示
        InfoButton.Visible = True
        IsInitializing = False
        ' False resumes layout without forcing an immediate layout pass.
        Me.ResumeLayout(False) 'レイアウト処理再開 
    End Sub

End Class
