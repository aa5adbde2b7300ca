' A form that displays facility, equipment and device ledger data through paired code/name combo
' boxes, two flex grids and a tree view. Load sizes the window, sets captions, grid titles, print
' margins and builds the tree while IsInitializing holds Activated off. Later activations rebuild
' the tree only when a treev_flg is 1, then call Init_Set. Form_Set first offers to save pending
' edits, then reloads combos and grids, taking codes from the combos or, after a tree click, from
' Sinfo_S. DataMode and the info button text decide which ledger is shown and saved, and
' Combo_Read fills the facility combos from 施設マスタ.
Partial Friend Class Frm_Setubi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class attach to these controls with
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents TreeShowBtn As System.Windows.Forms.Button
    Public WithEvents ComboKiC As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents ComboKCbig As System.Windows.Forms.ComboBox
    Public WithEvents LastB2 As System.Windows.Forms.Button
    Public WithEvents PrevB2 As System.Windows.Forms.Button
    Public WithEvents NextB2 As System.Windows.Forms.Button
    Public WithEvents ComboN2 As System.Windows.Forms.ComboBox
    Public WithEvents FirstB2 As System.Windows.Forms.Button
    Public WithEvents TreeView1 As System.Windows.Forms.TreeView
    Public WithEvents CloseButton As System.Windows.Forms.Button
    Public WithEvents Lblstatus As System.Windows.Forms.Label

    Private Sub Frm_Setubi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Interval = 1000  '１秒に設定
        ' While this flag is True, Frm_Setubi_Activated returns at once, so the activation that
        ' follows Load does not rebuild the tree a second time.
        IsInitializing = True   '初期設定開始

        '大きさをもとに戻す
        If FormStateMax = True Then
            Me.WindowState = FormWindowState.Maximized
            ' The maximize request is used once and cleared, so a later load opens at normal size
            ' unless the flag is set again.
            FormStateMax = False
        End If
        lblState.Text = "Now Loading ･･･"

        Me.Size = New System.Drawing.Size(1162, 700)

        Panel3.Width = Panel4.Width

        Label0.Text = myStep1
        Label1.Text = myStep2
        Label2.Text = myStep3

        infotxt1 = myStep2 & "情報(J)"
        infotxt2 = myStep3 & "情報(J)"

        InfoButton.Text = infotxt2
        ' The button fits the longer of the two step captions, 15 pixels per character plus 62.
        ' For example, with captions of 4 and 2 characters the width is 15*4+62 = 122.
        If Len(myStep2) > Len(myStep3) Then
            InfoButton.Width = 15 * Len(myStep2) + 62
        Else
            InfoButton.Width = 15 * Len(myStep3) + 62
        End If
        ' Placing Left at 853 minus the width keeps the right edge at 853 whatever the width is.
        ' For example, a width of 122 gives Left 731.
        InfoButton.Left = 853 - InfoButton.Width

        ClickFlg = False

        'データ変更及び選択行変更フラグの初期化
        Changeflg = False

        MSHFlexGrid2.ContextMenuStrip = ContextMenuStrip1

        'DateTimePickerコントロールの書式を表す文字列
        DTPicker1.Format = DateTimePickerFormat.Custom

        With Me
            .SuspendLayout()

            'グリッドタイトル
            MsGrid_Title()

            'フィルター、フォーム構成設備の対象コード用項目の作成
            Meke_labelBoxs()

            Msgflg = 1

            .ResumeLayout(False)
        End With

        'アップロードする写真のイメージ
        PictureBox1.Size = New System.Drawing.Size(316, 296)
        PicBoxWidth = PictureBox1.Width
        PicBoxHeight = PictureBox1.Height

        'タブ追加のため追加
        MDIFEL.ToolStripButton1.Enabled = True
        MDIFEL.ToolStripButton1.Checked = True

        'ページ設定のためのコード
        Dim vMarg As Integer
        ' PrintDocument margins are in hundredths of an inch, so 79 is about 20 mm on each side.
        vMarg = 79  '単位約0.254mm
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintDocument1.DefaultPageSettings.Margins.Left = vMarg
        PrintDocument1.DefaultPageSettings.Margins.Right = vMarg
        PrintDocument1.DefaultPageSettings.Margins.Top = vMarg
        PrintDocument1.DefaultPageSettings.Margins.Bottom = vMarg
        ' Landscape was set True just above, so DefaultLandscape is True at this point.
        DefaultLandscape = PrintDocument1.DefaultPageSettings.Landscape   'Trueなら横、Falseなら縦
        PrintDocument1.DefaultPageSettings.Landscape = True '固定値として常にTrueにする
        'reaching out margins
        PriMarg.Landscape = True
        ' Each value is multiplied by 0.254 to turn hundredths of an inch into millimetres. For
        ' example, a margin of 79 becomes 20.066.
        PriMarg.HardX = 0.254F * PrintDocument1.DefaultPageSettings.HardMarginX 'x軸のハードマージン
        PriMarg.HardY = 0.254F * PrintDocument1.DefaultPageSettings.HardMarginY 'y軸のハードマージン
        PriMarg.Left = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Left
        PriMarg.Top = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Top
        PriMarg.Bottom = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom
        PriMarg.Right = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Right
        PriMarg.PaperHeight = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height
        PriMarg.PaperWidth = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width

        '画面見出し設定
        Me.Text = myStep1 & "･" & myStep2 & "･" & myStep3

        Me.TopMost = True

        ' With all three flags at zero after the first build, Activated rebuilds the tree only
        ' once something sets a flag to 1.
        treev_flg1 = 0   '初期化
        treev_flg2 = 0
        treev_flg3 = 0

        With Me
            .SuspendLayout()

            Call Set_TreeMain()

            .ResumeLayout(False)
        End With

    End Sub

    Private Sub Frm_Setubi_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If IsInitializing Then
            Return  '初期設定時は処理しない（起動時に２回処理するのを防ぐ）
        End If

        ' Clearing the nodes first means Set_TreeMain rebuilds into an empty tree. The flags are
        ' reset so the next activation does not rebuild again without cause.
        If treev_flg1 = 1 Or treev_flg2 = 1 Or treev_flg3 = 1 Then   'ツリービュー読込み後、一つでも台帳整備をしていればツリーを再構築する
            Me.TreeView1.Nodes.Clear()
            treev_flg1 = 0   '初期化
            treev_flg2 = 0
            treev_flg3 = 0
            Call Set_TreeMain()
        End If

        ' This runs on every activation after initialization, whether or not the tree was rebuilt.
        Call Init_Set()  'コード振り直し

    End Sub

    Private Sub Form_Set()  'フォーム設定ルーチン
        Dim myScript As String

        '「コード変更」でもフォームの再設定を行うよう修正
        If CancelB.Enabled = True Then  '台帳登録がされていない
            myScript = "台帳は変更されています。保存しますか？"
            If MessageBox.Show(myScript, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                ' The info button text shows which ledger is being edited: Change_Info sets infotxt1
                ' for DataMode 1, so infotxt1 saves with DataMode 1, otherwise DataMode 0.
                If Me.InfoButton.Text = infotxt1 Then
                    DataMode = 1
                Else
                    DataMode = 0
                End If

                If Data_Check() = False Then  'データチェック
                    Exit Sub
                End If

                If Hozon() = False Then     'データ保存
                    Exit Sub
                End If

            End If
            UpdateB.Enabled = False
            CancelB.Enabled = False

        End If

        ' Layout of the list grid stays suspended, and both grids stay disabled, until the reload
        ' below finishes.
        With MSHFlexGrid1
            .SuspendLayout()

            Me.MSHFlexGrid1.Enabled = False   'MSHFlexGrid1(一覧グリッド)無効化
            Me.MSHFlexGrid2.Enabled = False   'MSHFlexGrid2(台帳作成グリッド)無効化

            ' When arg is False the codes come from the combo selections. When it is True they
            ' come from the codes stored in Sinfo_S by a tree click.
            If Sinfo_S.arg = False Then   '通常処理
                Call Combo_SetubiRead(ComboSC.Text)  '施設-設備

                If ComboSbC.Items.Count > 0 Then    '設備がある場合 設備（大分類）の一覧を設定
                    DataMode = 0   'データモード設定
                    Call Change_Info()   '更新ボタン及び更新ボタン処理
                    Call Set_Data() '設備一覧とフォーム構成設備を定義し、読込む
                Else
                    Call TreeView_Point()  'フォーム構成設備ツリービューノード設定
                End If

                Call Combo_KikiRead(ComboSC.Text, ComboSbC.Text)  '施設-設備の機器一覧設定

            Else    'ツリービュークリック処理から
                Call Combo_SetubiRead(Sinfo_S.sicode)  '施設-設備 'コンボボックスにデータを読み込む

                '機器が掲出されていない場合(次の場合は目次が読込まれず機器台帳が読込まれている。例:飲料自販機)を考慮
                If Sinfo_S.secode = Nothing Then    '設備コードがないとき
                    If Sinfo_S.sicode = Nothing Then    '施設コードがないとき
                        Call Combo_KikiRead(ComboSC.Text, ComboSbC.Text)  '施設-設備の機器一覧設定
                    Else
                        Call Combo_KikiRead(Sinfo_S.sicode, ComboSbC.Text)  '施設-設備の機器一覧設定
                    End If
                Else
                    Call Combo_KikiRead(Sinfo_S.sicode, Sinfo_S.secode)  '施設-設備の機器一覧設定
                End If

                'Combo_Kikiで読込んだ範囲内に状態ステップがある場合とない場合で目次ステップで定義するデータモードを設定
                If Sinfo_S.kicode = Nothing Then    '機器コードがないとき
                    If ComboSbC.Items.Count > 0 Then    '設備がある場合 設備（大分類）の一覧を設定
                        DataMode = 0   'データモード設定
                        Call Change_Info()   '更新ボタン及び更新ボタン処理
                        Call Set_Data() '設備一覧とフォーム構成設備を定義し、読込む
                    Else
                        Call TreeView_Point()  'フォーム構成設備ツリービューノード設定
                    End If

                Else
                    If ComboKiC.Items.Count > 0 Then    '目次がある場合 施設（目次）の一覧を設定
                        DataMode = 1   'データモード設定
                        Call Change_Info()   '変数設定 更新ボタン及び更新ボタン処理
                        Call Set_Data() '台帳一覧とフォーム構成設備を定義し、読込む
                    Else
                        Call TreeView_Point()  'フォーム構成設備ツリービューノード設定
                    End If
                End If

            End If
            ' ClickFlg is False from Load until this first reload finishes.
            ClickFlg = True  '動作抑制flg

            'グリッド2のセルの背景色を初期に戻す(前のフォーム処理によって薄いグレーで初期通りでない場合があるため）
            Flex2Row = 0   '初期行全体を取得
            With Me.MSHFlexGrid2
                ' Rows > 1 means at least one row exists below the header, so row 1 of the step
                ' column can take the initial background colour.
                If .Rows > 1 Then
                    .Col = 3           'ステップ列に設定
                    .Row = 1           '一行目セット
                    .CellBackColor = System.Drawing.ColorTranslator.FromOle(&H8000000D)
                End If
            End With

            Me.MSHFlexGrid1.Enabled = True   'MSHFlexGrid1(一覧グリッド)有効化
            Me.MSHFlexGrid2.Enabled = True   'MSHFlexGrid2(台帳作成グリッド)有効化

            .ResumeLayout(False)
        End With

    End Sub

    ''' <summary>
    ''' ComboS holds names and ComboSC holds codes, added at the same index. Selecting index 0 in
    ''' both keeps the name and code lists aligned.
    ''' </summary>
    Private Sub Combo_Read()    'コンボボックスにデータを読み込む
        Dim oDA As New OleDb.OleDbDataAdapter
        Dim mDa As New DataTable
        Dim oComm As OleDb.OleDbCommand
        Dim myScript As String
        Dim cmbi As Integer

        ComboS.Items.Clear()    'コンボボックスの中身を全て削除
        ComboSC.Items.Clear()   'コンボボックスの中身を全て削除

        oComm = oConn.CreateCommand

        Try
            oComm.CommandText = "SELECT 施設マスタ.コード, 施設マスタ.名称 " _
                        & "FROM 施設マスタ " _
                        & "WHERE 選択 = 1 " _
                        & "ORDER BY 施設マスタ.コード"

            oDA.SelectCommand = oComm
            oDA.Fill(mDa)

            If mDa.Rows.Count > 0 Then  '取り出した施設マスタが１件以上ある
                'マスター取り出し
                For cmbi = 0 To mDa.Rows.Count - 1
                    ComboS.Items.Add(mDa.Rows(cmbi).Item(1))
                    ComboSC.Items.Add(mDa.Rows(cmbi).Item(0))
                Next cmbi
            End If
            If ComboSC.Items.Count > 0 Then
                ComboS.SelectedIndex = 0   'コードを表示
                ComboSC.SelectedIndex = 0  'コードを表示
                ' The drop-down shows at most 10 items. For example, 25 facilities show 10 at a
                ' time and 4 facilities show 4.
                If ComboS.Items.Count > 10 Then
                    ComboS.MaxDropDownItems = 10   'ドロップダウンリストに表示する項目数	10
                Else
                    ComboS.MaxDropDownItems = ComboS.Items.Count   'ドロップダウンリストに表示する項目数
                End If
                ComboS.Enabled = True    '施設のComboBoxを有効に
            Else
                ComboS.Enabled = False   '施設のComboBoxを無効に
                ComboN1.Enabled = False  '設備のComboBoxを無効に
                ComboN2.Enabled = False  '機器のComboBoxを無効に
                FirstB1.Enabled = False   '設備の｜＜ボタンを無効に
                FirstB2.Enabled = False   '機器の｜＜ボタンを無効に
                PrevB1.Enabled = False   '設備の＜ボタンを無効に
                PrevB2.Enabled = False   '機器の＜ボタンを無効に
                NextB1.Enabled = False   '設備の＞ボタンを無効に
                NextB2.Enabled = False   '機器の＞ボタンを無効に
                LastB1.Enabled = False   '設備の＞｜ボタンを無効に
                LastB2.Enabled = False   '機器の＞｜ボタンを無効に
                InfoButton.Enabled = False
                lblState.Text = "There is no data that can be displayed in this window. "
                lblState.Left = 90
                lblState.Visible = True
            End If

        Catch ex As Exception
            myScript = "データの取込みに失敗しました。(E701)" & vbCrLf & ex.Message
            MessageBox.Show(myScript, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        ' These disposals follow the Try block, so they run after both a successful read and a
        ' handled failure.
        mDa.Dispose()
        oDA.Dispose()
        oComm.Dispose()

    End Sub

End Class
