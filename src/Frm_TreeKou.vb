''' <summary>
''' Shows and edits, as a three-level tree, which equipment is linked to each site and which devices
''' to each site's equipment, kept as rows of 設備機器連結. Set_TreeMain keys every node by its
''' backslash-joined path of display names, so handlers split SelectedNode.FullPath and turn names
''' back into codes with the *_Kensaku lookups. Add and Update set TreeMode, fill Combo1 through
''' Combo_Read and open UpdFrame; UpdateB_Click then writes the choice and patches the tree. Delete
''' and Update first pass DelUpd_Check, which refuses when ledger or history rows use the link.
''' While UpdFrame is open the tree stays disabled, so the selected node both steps read cannot
''' change.
''' </summary>
Friend Class Frm_TreeKou
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds "Add" or "Update". AddItem_Click and DelUpd_Check set it before calling Combo_Read,
	''' and UpdateB_Click reads it again when the button is pressed, so it must not change while
	''' UpdFrame is open. Any other value matches no branch in either Select Case.
	''' </summary>
	Dim TreeMode As String
	''' <summary>
	''' Set in Load and cleared by the first Activated event, so the tree just built in Load is not
	''' cleared and rebuilt again when the form first activates.
	''' </summary>
	Dim IsInitializing As Boolean
    ''' <summary>
    ''' Runs each time the form regains focus. The first activation only clears IsInitializing;
    ''' later ones rebuild the whole tree when treek_flg1 or treek_flg2 is 1, and otherwise keep the
    ''' current nodes, expansion and selection.
    ''' </summary>
    Private Sub Frm_TreeKou_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If IsInitializing = True Then
            IsInitializing = False
            Exit Sub
        End If

        If treek_flg1 = 1 Or treek_flg2 = 1 Then  '他から戻った時
            ' Clearing first is required: Set_TreeMain only adds nodes, and its Nodes.Find lookups
            ' take the first match, so leftover nodes with the same keys would receive the new
            ' children.
            TreeView1.Nodes.Clear()
            ' Both flags are reset before the rebuild, so a failure inside Set_TreeMain does not
            ' cause another rebuild on the next activation.
            treek_flg1 = 0
            treek_flg2 = 0
            Set_TreeMain()
        End If

    End Sub
    Private Sub Frm_TreeKou_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MDIFEL.ToolStripButton6.Checked = False
        MDIFEL.ToolStripMenuItem6.Enabled = True
    End Sub

    ''' <summary>
    ''' Collapsed nodes get the even image of their level: 0 for a site, 2 for equipment, 4 for a
    ''' device and 6 for a fourth level the tree never builds. These match the images Set_TreeMain
    ''' and UpdateB_Click pass when adding nodes, so a new node starts with its collapsed image.
    ''' Indexes 8 and 9 are used for SelectedImageIndex elsewhere.
    ''' </summary>
    Private Sub TreeView1_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCollapse
        Select Case e.Node.Level
            Case 0
                e.Node.ImageIndex = 0
            Case 1
                e.Node.ImageIndex = 2
            Case 2
                e.Node.ImageIndex = 4
            Case 3
                e.Node.ImageIndex = 6
        End Select
    End Sub
    ''' <summary>
    ''' Expanded nodes get the odd image next to their collapsed one, so level L uses 2L+1; for
    ''' example an equipment node (level 1) shows image 3 while open and image 2 again after
    ''' AfterCollapse.
    ''' </summary>
    Private Sub TreeView1_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterExpand
        Select Case e.Node.Level
            Case 0
                e.Node.ImageIndex = 1
            Case 1
                e.Node.ImageIndex = 3
            Case 2
                e.Node.ImageIndex = 5
            Case 3
                e.Node.ImageIndex = 7
        End Select
    End Sub

    ''' <summary>
    ''' Sets a fixed size, places the edit panel and the heading, then builds the tree.
    ''' IsInitializing has to be True before the first Activated event, which follows Load.
    ''' </summary>
    Private Sub Frm_TreeKou_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim textLen As Integer
        Me.Size = New System.Drawing.Size(468, 670)
        IsInitializing = True
        ' UpdFrame is centered horizontally; its top is half the form height minus the full panel
        ' height, so the panel's bottom edge sits at the vertical middle. With the 670-pixel
        ' height and, say, a 200-pixel panel, Top is 335 - 200 = 135.
        UpdFrame.Left = CInt(Me.Width / 2 - UpdFrame.Width / 2)
        UpdFrame.Top = CInt(Me.Height / 2 - UpdFrame.Height)
        Label0.Text = myStep1 & "･" & myStep2 & "･" & myStep3 & "の関連付"
        ' The heading's width is estimated at 15 pixels per character plus 20 of margin; a
        ' 12-character heading gives 15 × 12 + 20 = 200 pixels. It is then centered over TreeView1
        ' rather than over the form.
        textLen = Len(Label0.Text)
        Label0.Width = 15 * textLen + 20
        Label0.Left = CInt(TreeView1.Width / 2 - Label0.Width / 2)
        ' Shape0 takes the label's width and sits one pixel to its right, so it has to be sized
        ' after the label.
        Shape0.Width = Label0.Width
        Shape0.Left = Label0.Left + 1
        Label1.Text = myStep1
        Label2.Text = myStep2
        Label3.Text = myStep3
        ' Reset before the first build so that a flag value left from earlier does not make
        ' Activated rebuild the tree again.
        treek_flg1 = 0
        treek_flg2 = 0
        Set_TreeMain()
    End Sub
    '-----------------------------------------------------------------------------
    '　機能　：ノード（項目）の読込み 
    '　引数　：無し
    '
    '　戻り値：無し
    '-----------------------------------------------------------------------------
    Private Sub Set_TreeMain()

        ' Builds the tree in one pass: for each selected site a root node, then its linked
        ' equipment from WsrsRec_set, then each equipment's devices from WkrsRec_set. Keys are
        ' "site", "site\equipment" and "site\equipment\device" built from display names; with the
        ' TreeView's default backslash PathSeparator each key equals the node's FullPath, which
        ' the edit handlers split back into names. A name containing a backslash would therefore
        ' split into the wrong parts. Callers that rebuild clear the tree first.
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        Dim GRs2Cmd As System.Data.OleDb.OleDbCommand
        Dim Gcode As String
        Dim Gname As String
        Dim i As Short
        Dim j As Integer
        Dim k As Integer
        Dim sisNode As String
        Dim sisCode As String
        Dim sisName As String
        Dim stbNode As String
        Dim stbName As String
        Dim stbCode As String
        Dim skbName As String
        Dim sisRs As New DataTable
        Dim StbRs As New DataTable
        Dim SkbRs As New DataTable

        Try
            '全ての施設を読込み
            SisRec_Open(sisRs)
            ' With no selected sites nothing is added and the tree stays empty; Exit Try still
            ' reaches the Dispose calls after the Try block.
            If sisRs.Rows.Count = 0 Then Exit Try
            'ノードをtreeviewに設定（施設）
            StbRec_Open(StbRs)
            If StbRs.Rows.Count > 0 Then SkbRec_Open(SkbRs)

            Dim sisRs2 As DataTable
            Dim StbRs2 As DataTable
            Dim SkbRs2 As DataTable

            j = 0
            For i = 0 To sisRs.Rows.Count - 1
                ' SisRec_Open selects every column of 施設マスタ, so this relies on the code being the
                ' table's first column and the name its second.
                sisCode = sisRs.Rows(i).Item(0)
                sisName = sisRs.Rows(i).Item(1)
                With TreeView1
                    ' The site name serves as both key and text. Nodes.Find later returns the
                    ' first node with a key, so two sites with the same name would have all their
                    ' children attached under the first one.
                    .Nodes.Add(sisName, sisName, 0)
                    j = j + 1
                End With
                'ノードをtreeviewに設定（設備）
                If StbRs.Rows.Count = 0 Then Continue For
                sisRs2 = New DataTable
                ' A failed query, already reported by WsrsRec_set, abandons the whole build and
                ' leaves the sites and children added so far in the tree.
                If WsrsRec_set(sisCode, sisRs2) = False Then Exit Try
                If sisRs2.Rows.Count > 0 Then
                    For j = 0 To sisRs2.Rows.Count - 1
                        ' Column 1 is the equipment code. WsrsRec_set's DISTINCT returns one row
                        ' per equipment, even though a site and equipment pair can have one link
                        ' row without a device plus one row per device.
                        If Not IsDBNull(sisRs2.Rows(j).Item(1)) Then
                            Gcode = sisRs2.Rows(j).Item(1)
                            With TreeView1
                                ' The node text comes from a separate query per equipment, and the
                                ' key is built from that same name so it matches what splitting
                                ' FullPath returns later.
                                stbName = StbName_Kensaku(Gcode)
                                .Nodes.Find(sisName, True)(0).Nodes.Add(sisName & "\" & stbName, stbName, 2)
                            End With
                            'ノードをtreeviewに設定（機器）
                            If SkbRs.Rows.Count = 0 Then Continue For
                            SkbRs2 = New DataTable
                            ' Device rows for this site and equipment; as with the equipment
                            ' query, a failure ends the build.
                            If WkrsRec_set(sisCode, Gcode, SkbRs2) = False Then Exit Try
                            If SkbRs2.Rows.Count > 0 Then
                                For k = 0 To SkbRs2.Rows.Count - 1
                                    ' Column 2 of the WkrsRec_set result is the device code. Each
                                    ' row adds one device node, and TreeNodeCollection accepts
                                    ' repeated keys, so duplicate link rows appear as duplicate
                                    ' nodes.
                                    If Not IsDBNull(SkbRs2.Rows(k).Item(2)) Then
                                        Gcode = SkbRs2.Rows(k).Item(2)
                                        With TreeView1
                                            skbName = SkbName_Kensaku(Gcode)
                                            ' The parent is found again by its full key for every
                                            ' row; Find with searchAllChildren True searches the
                                            ' whole tree and the first match is used.
                                            .Nodes.Find(sisName & "\" & stbName, True)(0).Nodes.Add(sisName & "\" & stbName & "\" & skbName, skbName, 4)
                                        End With
                                    End If
                                Next k
                            End If
                            SkbRs2.Dispose()
                        End If
                    Next j
                End If
                sisRs2.Dispose()
            Next i
        Catch ex As Exception
            ' Any other exception, such as an empty Find result being indexed, ends here with
            ' E601; nodes added before the error remain in the tree.
            Dim errmsg As String = "データの読込みに失敗しました。(E601)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The three catalog tables are disposed on every path, including the early exits from the
        ' Try block.
        sisRs.Dispose()
        StbRs.Dispose()
        SkbRs.Dispose()

    End Sub
    '-----------------------------------------------------------------------------
    '　機能　：追加のコンボボックスの設定
    '　引数　：無し
    '　戻り値：無し
    '
    '-----------------------------------------------------------------------------
    Private Sub Combo_Read()
        ' Fills Combo1 with the items the selected node may gain (Add) or be changed to (Update),
        ' according to TreeMode. A candidate is offered only when no 設備機器連結 row already links it
        ' at that place, which UpdateB_Click checks again before inserting. In Update mode,
        ' finding no alternative hides UpdFrame and re-enables the tree here, because DelUpd_Check
        ' has already shown the panel.
        Dim sisCode As String
        Dim stbCode As String
        Dim skbCode As String
        Dim stbName As String
        Dim skbName As String
        Dim str As String
        Dim pathstr() As String
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        Dim GRs2Cmd As System.Data.OleDb.OleDbCommand
        Dim GCntRs As Integer
        Dim i As Short
        Dim j As Integer
        Dim sisRs As New DataTable
        Dim StbRs As New DataTable
        Dim SkbRs As New DataTable

        ' Cleared first because both modes only append items.
        Combo1.Items.Clear()
        ' Each command is built once and reused in the loops below; its parameters are added once
        ' and only their values change per row.
        GRsCmd = oConn.CreateCommand
        GRs2Cmd = oConn.CreateCommand
        Try
            SisRec_Open(sisRs)
            str = Me.TreeMode
            Select Case str
                Case "Add"
                    Combo1.Enabled = True : UpdateB.Enabled = True
                    Label5.Text = "新規追加"
                    ' FullPath is split back into display names: index 0 is the site, 1 the
                    ' equipment and 2 the device, depending on the node's level.
                    pathstr = Split(TreeView1.SelectedNode.FullPath, "\")
                    Select Case TreeView1.SelectedNode.Level
                        Case 0
                            StbRec_Open(StbRs)
                            sisCode = SisCode_Kensaku(pathstr(0))
                            If StbRs.Rows.Count > 0 Then
                                ' OleDb binds these parameters by position, not by name, so they
                                ' must be added in the order their placeholders appear in the SQL.
                                GRsCmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結" & _
                                                     " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode"
                                GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                                GRsCmd.Parameters("@scode").Value = sisCode
                                GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                                ' Each catalog equipment costs one COUNT query. For example, with
                                ' catalog equipment A, B and C and only A linked to the site, B
                                ' and C are listed and B becomes the initial choice.
                                For i = 0 To StbRs.Rows.Count - 1
                                    GRsCmd.Parameters("@bcode").Value = StbRs.Rows(i).Item(0)
                                    GCntRs = CInt(GRsCmd.ExecuteScalar)
                                    If GCntRs = 0 Then Combo1.Items.Add(StbRs.Rows(i).Item(1))
                                Next i
                            Else
                                ' An empty catalog disables the controls; Combo1 then has no items
                                ' and AddItem_Click reports that nothing can be added.
                                Combo1.Enabled = False : UpdateB.Enabled = False
                            End If
                        Case 1
                            ' For an equipment node the candidates are devices with no link row
                            ' for this site and equipment. The count is filtered by both parent
                            ' codes, so a device linked under other equipment stays eligible here.
                            SkbRec_Open(SkbRs)
                            sisCode = SisCode_Kensaku(pathstr(0))
                            stbCode = StbCode_Kensaku(pathstr(1))
                            If SkbRs.Rows.Count > 0 Then
                                GRs2Cmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結" & _
                                                    " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode AND 設備機器連結.機器コード=@kcode"
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                                GRs2Cmd.Parameters("@scode").Value = sisCode
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                                GRs2Cmd.Parameters("@bcode").Value = stbCode
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
                                For i = 0 To SkbRs.Rows.Count - 1
                                    GRs2Cmd.Parameters("@kcode").Value = SkbRs.Rows(i).Item(0)
                                    GCntRs = CInt(GRs2Cmd.ExecuteScalar)
                                    If GCntRs = 0 Then Combo1.Items.Add(SkbRs.Rows(i).Item(1))
                                Next i
                            Else
                                Combo1.Enabled = False : UpdateB.Enabled = False
                            End If
                    End Select
                    ' Preselects the first candidate; Combo1.Text is what UpdateB_Click later
                    ' resolves into a code by name.
                    If Combo1.Items.Count > 0 Then Combo1.Text = Combo1.Items.Item(0)
                ' Update mode is entered from DelUpd_Check after its checks pass, and the panel is
                ' already visible at this point.
                Case "Update"
                    Combo1.Enabled = True : UpdateB.Enabled = True
                    Label5.Text = "変　更"
                    pathstr = Split(TreeView1.SelectedNode.FullPath, "\")
                    ' Level - 1 shifts the case numbers, so Case 0 is an equipment node (level 1)
                    ' and Case 1 a device node (level 2).
                    Select Case TreeView1.SelectedNode.Level - 1
                        Case 0
                            If TreeView1.SelectedNode.GetNodeCount(False) = 0 Then  '設備の下位に機器が１つもなければ
                                StbRec_Open(StbRs)
                                If StbRs.Rows.Count > 0 Then
                                    GRsCmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結" & _
                                                    " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode"
                                    sisCode = SisCode_Kensaku(pathstr(0))
                                    GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                                    GRsCmd.Parameters("@scode").Value = sisCode
                                    stbCode = StbCode_Kensaku(pathstr(1))  '選択データ
                                    GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                                    For i = 0 To StbRs.Rows.Count - 1
                                        ' The selected equipment is listed by its displayed name
                                        ' wherever its code appears in the catalog, so the current
                                        ' value is among the choices; every other equipment is
                                        ' listed only if this site does not link it yet.
                                        If StbRs.Rows(i).Item(0) <> stbCode Then
                                            GRsCmd.Parameters("@bcode").Value = StbRs.Rows(i).Item(0)
                                            GCntRs = CInt(GRsCmd.ExecuteScalar)
                                            If GCntRs = 0 Then Combo1.Items.Add(StbRs.Rows(i).Item(1))
                                        Else
                                            Combo1.Items.Add(pathstr(1))
                                        End If
                                    Next i
                                End If
                            Else
                                UpdFrame.Visible = False
                                MessageBox.Show("「" & myStep3 & "」が設定されている為、変更できません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                TreeView1.SelectedNode.SelectedImageIndex = 8
                                TreeView1.Enabled = True
                                ' Exit Select leaves only the inner Select Case, which skips the
                                ' count check below and ends Combo_Read with the panel hidden.
                                Exit Select
                            End If
                            ' Because the current item is itself in the list, a count of 1 means
                            ' no alternative exists. For example, catalog A, B, C with A selected
                            ' and B also linked gives A and C, a count of 2, and A is shown.
                            If Combo1.Items.Count > 1 Then '変更できるデータが１つより多い時
                                Combo1.Text = pathstr(1)   '選択データを表示
                            Else
                                ' Hiding the panel and re-enabling the tree here undoes what
                                ' DelUpd_Check did before calling this method.
                                UpdFrame.Visible = False
                                MessageBox.Show("変更できる" & myStep2 & "詳細項目がありません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                TreeView1.SelectedNode.SelectedImageIndex = 8
                                TreeView1.Enabled = True
                            End If
                        Case 1
                            ' Device changes follow the same pattern, keyed by site, equipment and
                            ' the selected device, with the selected device listed under its
                            ' displayed name.
                            SkbRec_Open(SkbRs)
                            If SkbRs.Rows.Count > 0 Then
                                GRs2Cmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結" & _
                                                " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode AND 設備機器連結.機器コード=@kcode"
                                sisCode = SisCode_Kensaku(pathstr(0))
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                                GRs2Cmd.Parameters("@scode").Value = sisCode
                                stbCode = StbCode_Kensaku(pathstr(1))
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                                GRs2Cmd.Parameters("@bcode").Value = stbCode
                                skbCode = SkbCode_Kensaku(pathstr(2))   '選択データ
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
                                For i = 0 To SkbRs.Rows.Count - 1
                                    If SkbRs.Rows(i).Item(0) <> skbCode Then
                                        GRs2Cmd.Parameters("@kcode").Value = SkbRs.Rows(i).Item(0)
                                        GCntRs = CInt(GRs2Cmd.ExecuteScalar)
                                        If GCntRs = 0 Then Combo1.Items.Add(SkbRs.Rows(i).Item(1))
                                    Else
                                        Combo1.Items.Add(pathstr(2))
                                    End If
                                Next i
                            End If
                            If Combo1.Items.Count > 1 Then  '変更できるデータが１つより多い時
                                Combo1.Text = pathstr(2)    '選択データを表示
                            Else
                                ' A device node has no children to check, so only the lack of
                                ' alternatives can stop the change.
                                UpdFrame.Visible = False
                                MessageBox.Show("変更できる" & myStep3 & "詳細項目がありません。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                TreeView1.SelectedNode.SelectedImageIndex = 8
                                TreeView1.Enabled = True
                            End If
                    End Select
            End Select
        Catch ex As Exception
            ' E606 covers any failure while filling the list, including a missing SelectedNode
            ' when FullPath or Level is read.
            Dim errmsg As String = "データの読込みに失敗しました。(E606)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sisRs.Dispose()
        StbRs.Dispose()
        SkbRs.Dispose()
        GRsCmd.Dispose()
        GRs2Cmd.Dispose()
    End Sub
    '---------------------------------------------------------------------------------------------------
    '機能：設備小分類、所属する施設で使用している設備を 抽出する。
    '引数：Sisコード
    '戻値：Wsrs  
    '---------------------------------------------------------------------------------------------------
    Private Function WsrsRec_set(ByVal sisCode As String, ByRef Wsrs As DataTable) As Boolean
        ' Fills the caller's table with the distinct site and equipment code pairs linked to one
        ' site, keeping only equipment whose 設備小分類 row and its 設備マスタ major class both have 選択=1.
        ' Returns True unless the query throws; then the error is shown and the caller decides
        ' what to do, and Set_TreeMain stops building.
        Dim adp As New System.Data.OleDb.OleDbDataAdapter
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        WsrsRec_set = True
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT DISTINCT 設備機器連結.施設コード, 設備機器連結.設備コード" & _
                                " FROM 設備機器連結 INNER JOIN (設備小分類" & _
                                " INNER JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード)" & _
                                " ON 設備機器連結.設備コード = 設備小分類.コード" & _
                                " WHERE 設備小分類.選択=1 AND 設備マスタ.選択=1 AND 設備機器連結.施設コード=@scode"
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.VarWChar))
            ' Appending an empty string turns a Nothing code into an empty string before it is
            ' bound.
            GRsCmd.Parameters("@scode").Value = sisCode & ""
            adp.SelectCommand = GRsCmd
            adp.Fill(Wsrs)
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E607)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WsrsRec_set = False
        End Try
        adp.Dispose()
        GRsCmd.Dispose()
    End Function


    '---------------------------------------------------------------------------------------------------
    '機能：機器小分類、所属する施設・設備で使用している機器を 抽出する。
    '引数：Sisコード、Stbコード
    '戻値：Wkrs  
    '---------------------------------------------------------------------------------------------------
    Private Function WkrsRec_set(ByVal sisCode As String, ByVal stbCode As String, ByRef Wkrs As DataTable) As Boolean
        ' Returns every link row for one site and equipment whose device exists in 機器小分類 with 選択=1
        ' and whose 機器マスタ major class has 選択=1. Rows without a device code drop out, since a null
        ' never satisfies the inner join to 機器小分類. The equipment joins require the equipment to
        ' exist in both equipment tables but do not filter on their 選択 flags.
        Dim adp As New System.Data.OleDb.OleDbDataAdapter
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        WkrsRec_set = True
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT 設備機器連結.施設コード, 設備機器連結.設備コード, 設備機器連結.機器コード" & _
                            " FROM (((設備機器連結" & _
                            " INNER JOIN 設備小分類 ON 設備機器連結.設備コード = 設備小分類.コード)" & _
                            " INNER JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード)" & _
                            " INNER JOIN 機器小分類 ON 設備機器連結.機器コード = 機器小分類.コード)" & _
                            " INNER JOIN 機器マスタ ON 機器小分類.大分類コード = 機器マスタ.コード" & _
                            " WHERE 機器小分類.選択=1 AND 機器マスタ.選択=1" & _
                            " AND 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode"
            ' Both codes are bound as three-character Char values, in placeholder order.
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
            GRsCmd.Parameters("@scode").Value = sisCode
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
            GRsCmd.Parameters("@bcode").Value = stbCode
            adp.SelectCommand = GRsCmd
            adp.Fill(Wkrs)
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E608)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WkrsRec_set = False
        End Try
        adp.Dispose()
        GRsCmd.Dispose()
    End Function

    '------------------------------------------------------------------------------------------------------------
    '　機能　：施設を格納しているレコードセットを返す(SisRec) 
    '　引数　：無し
    '　戻り値：レコードセット
    '　機能説明 ：施設名を表示する為、データを取得する。
    '-----------------------------------------------------------------------------------------------------------
    Private Sub SisRec_Open(ByRef sisRs As DataTable)

        ' Loads every 施設マスタ column for sites with 選択=1, ordered by code, which fixes the order of
        ' the root nodes. On failure the error is shown and no exception reaches the caller, so
        ' callers go by the row count of the table.
        Dim adptr As New System.Data.OleDb.OleDbDataAdapter
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT * FROM 施設マスタ WHERE 施設マスタ.選択=1 ORDER BY 施設マスタ.コード"
            adptr.SelectCommand = GRsCmd
            adptr.Fill(sisRs)
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E609)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        adptr.Dispose()
        GRsCmd.Dispose()
    End Sub
    '-----------------------------------------------------------------------------
    '　機能　：施設コードの検索 
    '　引数　：施設名
    '　戻り値：施設コード
    '-----------------------------------------------------------------------------
    Private Function SisCode_Kensaku(ByVal sisName As String) As String
        ' Maps a displayed site name back to its code by exact match on 名称, without the 選択 filter;
        ' when several sites share a name the first row returned wins. It returns Nothing when no
        ' row matches or the query fails, whereas the equipment and device lookups return a marker
        ' text instead.
        Dim adptr As New System.Data.OleDb.OleDbDataAdapter
        Dim sisRs As New DataTable
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        SisCode_Kensaku = Nothing
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT 施設マスタ.コード" & _
                                " FROM 施設マスタ WHERE 施設マスタ.名称=@sname"
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@sname", System.Data.OleDb.OleDbType.VarWChar))
            GRsCmd.Parameters("@sname").Value = sisName & ""
            adptr.SelectCommand = GRsCmd
            adptr.Fill(sisRs)
            If sisRs.Rows.Count > 0 Then
                SisCode_Kensaku = sisRs.Rows(0).Item(0)
            End If
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E610)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sisRs.Dispose()
        adptr.Dispose()
        GRsCmd.Dispose()
    End Function
    '-----------------------------------------------------------------------------
    '　機能　：施設名の検索 
    '　引数　：施設コード
    '　戻り値：施設名
    '-----------------------------------------------------------------------------
    Private Function SisName_Kensaku(ByVal sisCode As String) As String
        ' Reverse of SisCode_Kensaku: returns the 名称 for a site code, or Nothing when the code has
        ' no row or the query fails.
        Dim adptr As New System.Data.OleDb.OleDbDataAdapter
        Dim sisRs As New DataTable
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        SisName_Kensaku = Nothing
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT 施設マスタ.名称 FROM 施設マスタ" & _
                                " WHERE 施設マスタ.コード=@scode"
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.VarWChar))
            GRsCmd.Parameters("@scode").Value = sisCode & ""

            adptr.SelectCommand = GRsCmd
            adptr.Fill(sisRs)
            If sisRs.Rows.Count > 0 Then
                SisName_Kensaku = sisRs.Rows(0).Item(0)
            End If
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E611)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sisRs.Dispose()
        adptr.Dispose()
        GRsCmd.Dispose()

    End Function
    '----------------------------------------------------------------------
    '機能：設備小分類テーブルから総ての選択レコードを抽出する 
    '戻値：StbRs  
    '-----------------------------------------------------------------------------
    Private Sub StbRec_Open(ByRef StbRs As DataTable)

        ' Loads the equipment catalog: every 設備小分類 entry whose own 選択 and whose 設備マスタ major class
        ' 選択 are both 1. Column 0 is the code and column 1 the detail name used as the display
        ' name; columns 2 and 3 carry the major class code and name. No ORDER BY is given, so
        ' Combo1 lists equipment in the order the database returns it.
        Dim adptr As New System.Data.OleDb.OleDbDataAdapter
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT 設備小分類.コード, 設備小分類.詳細名, 設備小分類.大分類コード, 設備マスタ.名称" & _
            " FROM 設備小分類 INNER JOIN 設備マスタ ON 設備小分類.大分類コード=設備マスタ.コード" & _
            " WHERE 設備小分類.選択=1 AND 設備マスタ.選択=1"
            adptr.SelectCommand = GRsCmd
            adptr.Fill(StbRs)
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E612)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        adptr.Dispose()
        GRsCmd.Dispose()
    End Sub

    '-----------------------------------------------------------------------------
    '　機能　：設備コードの検索 
    '　引数　：設備名
    '　戻り値：設備コード
    '-----------------------------------------------------------------------------
    Private Function StbCode_Kensaku(ByVal StbName As String) As String
        ' Looks up an equipment code by its detail name, which is how tree node text and Combo1
        ' text become codes; the first matching row wins if names repeat.
        Dim adptr As New System.Data.OleDb.OleDbDataAdapter
        Dim StbRs As New DataTable
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        ' Returned unchanged when no row matches or the query fails, so callers always receive a
        ' string.
        StbCode_Kensaku = "(読込失敗)"
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT 設備小分類.コード" & _
                                " FROM 設備小分類 WHERE 設備小分類.詳細名=@bname"
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bname", System.Data.OleDb.OleDbType.VarWChar))
            GRsCmd.Parameters("@bname").Value = StbName & ""
            adptr.SelectCommand = GRsCmd
            adptr.Fill(StbRs)
            If StbRs.Rows.Count > 0 Then StbCode_Kensaku = StbRs.Rows(0).Item(0)
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E613)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        StbRs.Dispose()
        adptr.Dispose()
        GRsCmd.Dispose()
    End Function
    '-----------------------------------------------------------------------------
    '　機能　：設備名の検索 
    '　引数　：設備コード
    '　戻り値：設備名
    '-----------------------------------------------------------------------------
    Private Function StbName_Kensaku(ByVal StbCode As String) As String
        ' Returns the detail name for an equipment code. Set_TreeMain uses it for node text and
        ' keys, so a code with no 設備小分類 row shows the marker text in the tree.
        Dim adptr As New System.Data.OleDb.OleDbDataAdapter
        Dim stbRs As New DataTable
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        StbName_Kensaku = "(読込失敗)"
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT 設備小分類.詳細名 FROM 設備小分類" & _
                    " WHERE 設備小分類.コード=@bcode"
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.VarWChar))
            GRsCmd.Parameters("@bcode").Value = StbCode & ""
            adptr.SelectCommand = GRsCmd
            adptr.Fill(stbRs)
            If stbRs.Rows.Count > 0 Then StbName_Kensaku = stbRs.Rows(0).Item(0)
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E614)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        stbRs.Dispose()
        adptr.Dispose()
        GRsCmd.Dispose()

    End Function

    '----------------------------------------------------------------------
    '機能：機器小分類テーブルから総ての選択レコードを抽出する 
    '戻値：skbRs  
    '-----------------------------------------------------------------------------
    Private Sub SkbRec_Open(ByRef SkbRs As DataTable)
        ' Device catalog with the same shape as StbRec_Open: code, detail name, major class code
        ' and major class name, limited to entries whose own and major-class 選択 are both 1.
        Dim adptr As New System.Data.OleDb.OleDbDataAdapter
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT 機器小分類.コード, 機器小分類.詳細名, 機器小分類.大分類コード, 機器マスタ.名称" & _
            " FROM 機器小分類 INNER JOIN 機器マスタ ON 機器小分類.大分類コード=機器マスタ.コード" & _
            " WHERE 機器小分類.選択=1 AND 機器マスタ.選択=1"
            adptr.SelectCommand = GRsCmd
            adptr.Fill(SkbRs)

        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E615)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        adptr.Dispose()
        GRsCmd.Dispose()

    End Sub
    '-----------------------------------------------------------------------------
    '　機能　：機器コードの検索 
    '　引数　：機器の名前
    '　戻り値：機器コード
    '-----------------------------------------------------------------------------
    Private Function SkbCode_Kensaku(ByVal SkbName As String) As String
        ' Device counterpart of StbCode_Kensaku. Names are matched across the whole 機器小分類 table,
        ' not per equipment, so identical device names under different codes resolve to the first
        ' row.
        Dim adptr As New System.Data.OleDb.OleDbDataAdapter
        Dim SkbRs As New DataTable
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        SkbCode_Kensaku = "(読込失敗)"
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT 機器小分類.コード" & _
                                " FROM 機器小分類 WHERE 機器小分類.詳細名=@kname"
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kname", System.Data.OleDb.OleDbType.VarWChar))
            GRsCmd.Parameters("@kname").Value = SkbName & ""
            adptr.SelectCommand = GRsCmd
            adptr.Fill(SkbRs)
            If SkbRs.Rows.Count > 0 Then SkbCode_Kensaku = SkbRs.Rows(0).Item(0)
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E616)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        SkbRs.Dispose()
        adptr.Dispose()
        GRsCmd.Dispose()

    End Function
    '-----------------------------------------------------------------------------
    '　機能　：機器名の検索 
    '　引数　：機器コード
    '　戻り値：機器名
    '-----------------------------------------------------------------------------
    Private Function SkbName_Kensaku(ByVal SkbCode As String) As String
        ' Device counterpart of StbName_Kensaku, used for device node text and keys.
        Dim adptr As New System.Data.OleDb.OleDbDataAdapter
        Dim SkbRs As New DataTable
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        SkbName_Kensaku = "(読込失敗)"
        GRsCmd = oConn.CreateCommand
        Try
            GRsCmd.CommandText = "SELECT 機器小分類.詳細名 FROM 機器小分類 WHERE 機器小分類.コード=@kcode"
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.VarWChar))
            GRsCmd.Parameters("@kcode").Value = SkbCode & ""
            adptr.SelectCommand = GRsCmd
            adptr.Fill(SkbRs)
            If SkbRs.Rows.Count > 0 Then SkbName_Kensaku = SkbRs.Rows(0).Item(0)
        Catch ex As Exception
            Dim errmsg As String = "データの読込みに失敗しました。(E617)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        SkbRs.Dispose()
        adptr.Dispose()
        GRsCmd.Dispose()

    End Function
    ''' <summary>
    ''' Handles mouse movement over UpdFrame, PictureBox1 and Label5 alike. Only movement with the
    ''' left button held does anything: the mouse capture is released first, then SendMessage passes
    ''' message 161 with parameter 2 to the panel's own window handle rather than to the control
    ''' under the pointer.
    ''' </summary>
    Private Sub UpdFrame_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UpdFrame.MouseMove, PictureBox1.MouseMove, Label5.MouseMove
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub
        ReleaseCapture()
        Call SendMessage(UpdFrame.Handle, 161, 2, 0)
    End Sub
    ''' <summary>
    ''' A TreeView does not move its selection on a right-click by itself, so the node under the
    ''' pointer is selected here before the context menu opens; every menu handler reads
    ''' SelectedNode. Clicks on empty space leave the selection alone and show no menu.
    ''' </summary>
    Private Sub TreeView1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        Dim clickpos As Point = New Point(e.X, e.Y)
        Dim clickitem As TreeNode = TreeView1.GetNodeAt(clickpos)
        If e.Button = MouseButtons.Right Then
            If Not clickitem Is Nothing Then '右クリックできるアイテムならば            
                Me.TreeView1.SelectedNode = clickitem '選択アイテム
                ' The menu opens at the click point, in TreeView1's coordinates.
                menuStrip.Show(TreeView1, clickpos) 'メニューストリップオープン
            End If
        Else '左クリックの場合
            If Not IsNothing(clickitem) Then '左クリックされたとき
                Me.TreeView1.SelectedNode = clickitem '選択アイテム
            End If
        End If
    End Sub
    ''' <summary>
    ''' Starts adding a child under the selected node: equipment under a site or a device under
    ''' equipment. TreeMode must be set before Combo_Read, which branches on it. The panel opens
    ''' only when Combo_Read found at least one candidate; otherwise the tree stays usable and
    ''' nothing changes.
    ''' </summary>
    Private Sub AddItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddItem.Click
        Try
            Dim itemlevel As Integer
            itemlevel = TreeView1.SelectedNode.Level
            ' Devices (level 2) are the deepest level, so they cannot take children.
            If itemlevel = 2 Then
                MessageBox.Show("この階層には追加できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            TreeMode = "Add"
            Combo_Read()
            If Combo1.Items.Count = 0 Then
                MessageBox.Show("この階層に追加できる項目はありません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Image 9 marks the node being edited, and disabling the tree keeps SelectedNode fixed
            ' until UpdateB_Click or CancelB_Click restores image 8 and re-enables it.
            TreeView1.SelectedNode.SelectedImageIndex = 9
            TreeView1.Enabled = False
            UpdFrame.Visible = True
            treev_flg3 = 1
        Catch ex As Exception
            ' On any failure the panel is closed and the tree re-enabled after a short pause, with
            ' the node's normal image 8 restored.
            Dim errmsg As String = "項目の追加に失敗しました。(E618)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "追加ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Threading.Thread.Sleep(100)
            UpdFrame.Visible = False
            TreeView1.SelectedNode.SelectedImageIndex = 8
            TreeView1.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Sites (level 0) cannot be changed here. Equipment with devices under it is refused and
    ''' expanded so the devices are visible; equipment without devices and any device node go on to
    ''' DelUpd_Check in update mode (1).
    ''' </summary>
    Private Sub UpdItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdItem.Click
        If TreeView1.SelectedNode.Level = 0 Then
            MessageBox.Show("「" & myStep1 & "」は大分類登録の" & vbCrLf & "「" & myStep1 & "」で変更してください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If TreeView1.SelectedNode.Level = 1 Then
            If TreeView1.SelectedNode.GetNodeCount(False) = 0 Then
                DelUpd_Check(1)     '実際の処理（変更）１階層の時                    
            Else
                TreeView1.SelectedNode.Expand()
                MessageBox.Show(myStep3 & "が設定されている為、変更できません", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            DelUpd_Check(1)     '実際の処理（変更）２階層の時                    
        End If
    End Sub
    ''' <summary>
    ''' Same gate as UpdItem_Click but with mode 2, so an equipment node can only be deleted once it
    ''' shows no device nodes, and a device node is passed straight on to DelUpd_Check.
    ''' </summary>
    Private Sub DelItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelItem.Click
        If TreeView1.SelectedNode.Level = 0 Then
            MessageBox.Show("「" & myStep1 & "」は大分類登録の" & vbCrLf & "「" & myStep1 & "」で削除してください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If TreeView1.SelectedNode.Level = 1 Then
            If TreeView1.SelectedNode.GetNodeCount(False) = 0 Then
                DelUpd_Check(2)     '実際の処理（削除）１階層の時                    
            Else
                TreeView1.SelectedNode.Expand()
                MessageBox.Show(myStep3 & "が設定されている為、削除できません", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            DelUpd_Check(2)     '実際の処理（削除）２階層の時
        End If
    End Sub
    '-----------------------------------------------------------------------------
    '　機能　：削除と変更にあたって、実行可能かを調べる
    ' 　引数　：clickitem  変更ボタンクリック時は１　削除ボタンクリック時は２
    '-----------------------------------------------------------------------------
    Private Function DelUpd_Check(ByVal clickitem As Integer) As Boolean
        ' Shared gate for Update (1) and Delete (2) on an equipment node (level 1) or a device
        ' node (any other level). It resolves the node's path back to codes, requires the link row
        ' to exist, then refuses when ledger data (Del_Check1 or Del_Check2) or history data
        ' (Del_Check3) uses it. Only when every check passes does it open the edit panel or delete
        ' the rows and the node. Refusals and exceptions fall through to the restore code after
        ' the Try block; successful paths return early with Exit Function.
        Dim delitem1 As String = Nothing
        Dim delitem2 As String = Nothing
        Dim delitem3 As String = Nothing
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        Dim itemcode() As String
        Dim GRs2Cmd As System.Data.OleDb.OleDbCommand
        Dim Scnt As Integer

        Try

            ' GRs2Cmd counts link rows; GRsCmd is created only when a DELETE is run.
            GRs2Cmd = oConn.CreateCommand
            If TreeView1.SelectedNode.Level = 1 Then
                ' For an equipment node, index 0 of the split path is the site name and index 1
                ' the equipment name; delitem3 stays Nothing.
                itemcode = Split(TreeView1.SelectedNode.FullPath, "\")
                delitem1 = SisCode_Kensaku(itemcode(0))
                delitem2 = StbCode_Kensaku(itemcode(1))
                GRs2Cmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結" & _
                                            " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode"
                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                GRs2Cmd.Parameters("@scode").Value = delitem1
                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                GRs2Cmd.Parameters("@bcode").Value = delitem2
                ' A count of 0 means the tree shows a link the database no longer has, which is
                ' reported as E624 or E625 below.
                Scnt = CInt(GRs2Cmd.ExecuteScalar)
                If Scnt > 0 Then
                    ' Ledger data is checked before history, and each check returns True on a
                    ' query error, so a failed check blocks the change instead of allowing it.
                    If Not Del_Check1(delitem1, delitem2) Then      'データ入力されていない時
                        If Not Del_Check3(delitem1, delitem2, delitem3, 1) Then '他項目で使用されているかチェック
                            If clickitem = 1 Then
                                ' TreeMode and the panel are set before Combo_Read, which hides
                                ' the panel again itself when there is nothing to change to.
                                Me.TreeMode = "Update"              '変更の時
                                Me.UpdFrame.Visible = True
                                TreeView1.SelectedNode.SelectedImageIndex = 9
                                TreeView1.Enabled = False
                                Call Combo_Read()
                                treev_flg3 = 1
                                search_flg4 = 1
                            Else
                                GRsCmd = oConn.CreateCommand
                                ' Removes every link row for this site and equipment, including
                                ' any device rows for it; callers only reach this for equipment
                                ' nodes showing no device children.
                                GRsCmd.CommandText = "DELETE 設備機器連結.施設コード, 設備機器連結.設備コード, 設備機器連結.機器コード" & _
                                                     " FROM 設備機器連結 WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode"
                                GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                                GRsCmd.Parameters("@scode").Value = delitem1
                                GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                                GRsCmd.Parameters("@bcode").Value = delitem2
                                GRsCmd.ExecuteNonQuery()
                                ' The node is removed only after ExecuteNonQuery succeeds; if the
                                ' delete throws, the Catch reports E633 and the tree is unchanged.
                                TreeView1.SelectedNode.Remove()
                                treev_flg3 = 1
                                search_flg4 = 1
                            End If
                        Else
                            System.Threading.Thread.Sleep(100)
                            If clickitem = 1 Then
                                MessageBox.Show("履歴で使用されているため、変更できません。(E620)", "変更ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                MessageBox.Show("履歴で使用されているため、削除できません。(E621)", "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            Exit Try
                        End If
                    Else                '設備データがある時
                        System.Threading.Thread.Sleep(100)
                        If clickitem = 1 Then
                            MessageBox.Show(myStep2 & "データが入力されているため、変更できません。(E622)", "変更ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show(myStep2 & "データが入力されているため、削除できません。(E623)", "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Exit Try
                    End If
                Else
                    System.Threading.Thread.Sleep(100)
                    If clickitem = 1 Then
                        MessageBox.Show("項目の変更に失敗しました。(E624)", "変更ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("項目の削除に失敗しました。(E625)", "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Exit Try
                End If
                ' This adjusts TreeView1.SelectedImageIndex, the control-wide default, not the
                ' node's own SelectedImageIndex used elsewhere: after a delete, 4 becomes 3 when
                ' the node now selected has no children.
                If clickitem = 2 Then
                    If TreeView1.SelectedImageIndex = 4 Then
                        If TreeView1.SelectedNode.GetNodeCount(False) = 0 Then
                            TreeView1.SelectedImageIndex = 3
                        End If
                    End If
                End If
            Else
                ' Device node path: site, equipment and device names at indexes 0 to 2, each
                ' turned into a code by its lookup.
                itemcode = Split(TreeView1.SelectedNode.FullPath, "\")
                delitem1 = SisCode_Kensaku(itemcode(0))
                delitem2 = StbCode_Kensaku(itemcode(1))
                delitem3 = SkbCode_Kensaku(itemcode(2))
                GRs2Cmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結" & _
                                          " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode AND 設備機器連結.機器コード=@kcode"
                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                GRs2Cmd.Parameters("@scode").Value = delitem1
                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                GRs2Cmd.Parameters("@bcode").Value = delitem2
                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
                GRs2Cmd.Parameters("@kcode").Value = delitem3
                Scnt = CInt(GRs2Cmd.ExecuteScalar)
                If Scnt > 0 Then
                    ' The device-level checks use 機器データ for ledger data and history filtered by
                    ' all three codes (treelevel 2).
                    If Not Del_Check2(delitem1, delitem2, delitem3) Then      'データ入力されていない時
                        If Not Del_Check3(delitem1, delitem2, delitem3, 2) Then '他項目で使用されているかチェック
                            If clickitem = 1 Then
                                Me.TreeMode = "Update"              '変更の時
                                Me.UpdFrame.Visible = True
                                TreeView1.SelectedNode.SelectedImageIndex = 9
                                TreeView1.Enabled = False
                                Call Combo_Read()
                                treev_flg3 = 1
                                search_flg4 = 1
                            Else
                                GRsCmd = oConn.CreateCommand
                                ' Deletes only the link rows for this exact site, equipment and
                                ' device, leaving the equipment's other rows in place.
                                GRsCmd.CommandText = "DELETE 設備機器連結.施設コード, 設備機器連結.設備コード, 設備機器連結.機器コード" & _
                                                     " FROM 設備機器連結 WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode AND 設備機器連結.機器コード=@kcode"
                                GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                                GRsCmd.Parameters("@scode").Value = delitem1
                                GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                                GRsCmd.Parameters("@bcode").Value = delitem2
                                GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
                                GRsCmd.Parameters("@kcode").Value = delitem3
                                GRsCmd.ExecuteNonQuery()
                                TreeView1.SelectedNode.Remove()
                                treev_flg3 = 1
                            End If
                        Else
                            System.Threading.Thread.Sleep(100)
                            If clickitem = 1 Then
                                MessageBox.Show("履歴で使用されているため、変更できません。(E626)", "変更ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                MessageBox.Show("履歴で使用されているため、削除できません。(E627)", "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            Exit Try
                        End If
                    Else                '機器データがある時
                        System.Threading.Thread.Sleep(100)
                        If clickitem = 1 Then
                            MessageBox.Show(myStep3 & "データが入力されているため、変更できません。(E628)", "変更ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show(myStep3 & "データが入力されているため、削除できません。(E629)", "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Exit Try
                    End If
                Else
                    System.Threading.Thread.Sleep(100)
                    If clickitem = 1 Then
                        MessageBox.Show("項目の変更に失敗しました。(E630)", "変更ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("データベースの更新に失敗しました。" & vbCrLf & "「関連付」を終了して、再度実行してください。(E631)", "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Exit Try
                End If

                ' As in the equipment case, the control-wide selected image goes from 6 to 5 after
                ' a device delete.
                If clickitem = 2 Then
                    If TreeView1.SelectedImageIndex = 6 Then
                        TreeView1.SelectedImageIndex = 5
                    End If
                End If
            End If
            ' Success leaves the panel open for Update and skips the restore block below; for
            ' Delete the node has already been removed.
            Exit Function
        Catch ex As Exception
            ' Exceptions from any lookup, count or delete land here, pick the message by mode,
            ' then fall through to the restore block.
            System.Threading.Thread.Sleep(100)
            If clickitem = 1 Then
                Dim errmsg As String = "項目の変更に失敗しました。(E632)" + vbCrLf + ex.Message
                MessageBox.Show(errmsg, "変更ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Dim errmsg As String = "項目の削除に失敗しました。(E633)" + vbCrLf + ex.Message
                MessageBox.Show(errmsg, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
        ' Update restores the node's own image and re-enables the tree, since this method may have
        ' disabled it; Delete only resets the control-wide selected image to 8.
        If clickitem = 1 Then
            UpdFrame.Visible = False
            TreeView1.SelectedNode.SelectedImageIndex = 8
            TreeView1.Enabled = True
        Else
            TreeView1.SelectedImageIndex = 8
        End If

    End Function
    ''' <summary>
    ''' True when ledger data exists for the site and equipment. On a query error the message is
    ''' shown and the result is True.
    ''' </summary>
    Function Del_Check1(ByVal delitem1 As String, ByVal delitem2 As String) As Boolean
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        Dim Gcnt As Integer
        Del_Check1 = False
        Try
            GRsCmd = oConn.CreateCommand()
            ' Counts 設備データ rows by site and equipment codes only; device-level ledger rows are
            ' counted separately by Del_Check2.
            GRsCmd.CommandText = "SELECT COUNT(*) FROM 設備データ" & _
                            " WHERE 設備データ.施設コード=@scode AND 設備データ.設備コード=@bcode"
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
            GRsCmd.Parameters("@scode").Value = delitem1
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
            GRsCmd.Parameters("@bcode").Value = delitem2
            Gcnt = CInt(GRsCmd.ExecuteScalar)
            If Gcnt > 0 Then Del_Check1 = True
        Catch ex As Exception
            Dim errmsg As String = "内部処理ｴﾗｰが発生しました。(E634)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Del_Check1 = True
        End Try
    End Function
    ''' <summary>
    ''' True when ledger data exists for the site, equipment and device. On a query error the
    ''' message is shown and the result is True.
    ''' </summary>
    Function Del_Check2(ByVal delitem1 As String, ByVal delitem2 As String, ByVal delitem3 As String) As Boolean
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        Dim Gcnt As Integer
        Del_Check2 = False
        Try
            GRsCmd = oConn.CreateCommand
            ' Counts 機器データ rows matching all three codes, so ledger data under another device of
            ' the same equipment does not block this one.
            GRsCmd.CommandText = "SELECT COUNT(*) FROM 機器データ" & _
                                " WHERE 機器データ.施設コード=@scode AND 機器データ.設備コード= @bcode AND 機器データ.機器コード=@kcode"
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
            GRsCmd.Parameters("@scode").Value = delitem1
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
            GRsCmd.Parameters("@bcode").Value = delitem2
            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
            GRsCmd.Parameters("@kcode").Value = delitem3
            Gcnt = CInt(GRsCmd.ExecuteScalar)
            If Gcnt > 0 Then Del_Check2 = True
        Catch ex As Exception
            Dim errmsg As String = "内部処理ｴﾗｰが発生しました。(E635)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Del_Check2 = True
        End Try
    End Function
    ''' <summary>
    ''' treelevel 1 checks history by site and equipment, and 2 also by device. Any other value runs
    ''' no query and returns False; a query error shows E636 and returns True.
    ''' </summary>
    Function Del_Check3(ByVal delitem1 As String, ByVal delitem2 As String, ByVal delitem3 As String, ByVal treelevel As Integer) As Boolean
        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        Dim Gcnt As Integer
        Del_Check3 = False
        Try
            GRsCmd = oConn.CreateCommand
            Select Case treelevel - 1
                Case 0
                    GRsCmd.CommandText = "SELECT COUNT(*) FROM 履歴データ" & _
                                    " WHERE 履歴データ.施設コード=@scode AND 履歴データ.設備コード=@bcode"
                    GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                    GRsCmd.Parameters("@scode").Value = delitem1
                    GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                    GRsCmd.Parameters("@bcode").Value = delitem2
                    Gcnt = CInt(GRsCmd.ExecuteScalar)
                    If Gcnt > 0 Then Del_Check3 = True
                Case 1
                    ' delitem3 is read only in this branch, which is why the equipment-level
                    ' caller can pass Nothing for it.
                    GRsCmd.CommandText = "SELECT COUNT(*) FROM 履歴データ" & _
                                    " WHERE 履歴データ.施設コード=@scode AND 履歴データ.設備コード=@bcode AND 履歴データ.機器コード=@kcode"
                    GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                    GRsCmd.Parameters("@scode").Value = delitem1
                    GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                    GRsCmd.Parameters("@bcode").Value = delitem2
                    GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
                    GRsCmd.Parameters("@kcode").Value = delitem3
                    Gcnt = CInt(GRsCmd.ExecuteScalar)
                    If Gcnt > 0 Then Del_Check3 = True
            End Select
        Catch ex As Exception
            Dim errmsg As String = "内部処理ｴﾗｰが発生しました。(E636)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Del_Check3 = True
        End Try
    End Function

    ''' <summary>
    ''' Fills Sinfo_S with the codes of the selected node, resolved from display names by the same
    ''' lookups the editors use: the site code for a site node, site and equipment codes for
    ''' equipment, all three for a device, with deeper codes set to Nothing and arg set to True. It
    ''' then sets Msgflg to 1 when Frm_Setubi is already created, otherwise calls
    ''' MDIFEL._ToolStrip_Select(7), and finally clears Frm_Setubi.ClickFlg.
    ''' </summary>
    Private Sub OpenItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenItem.Click
        Select Case TreeView1.SelectedNode.Level
            Case 0
                ' The declared array size does not matter: Split returns a new array that replaces
                ' it.
                Dim pathstr(1) As String
                pathstr = Split(TreeView1.SelectedNode.FullPath, "\")
                Sinfo_S.sicode = SisCode_Kensaku(pathstr(0))
                Sinfo_S.secode = Nothing : Sinfo_S.kicode = Nothing
                Sinfo_S.arg = True
            Case 1
                Dim pathstr(2) As String
                pathstr = Split(TreeView1.SelectedNode.FullPath, "\")
                Sinfo_S.sicode = SisCode_Kensaku(pathstr(0))
                Sinfo_S.secode = StbCode_Kensaku(pathstr(1))
                Sinfo_S.kicode = Nothing
                Sinfo_S.arg = True
            Case 2
                Dim pathstr(3) As String
                pathstr = Split(TreeView1.SelectedNode.FullPath, "\")
                Sinfo_S.sicode = SisCode_Kensaku(pathstr(0))
                Sinfo_S.secode = StbCode_Kensaku(pathstr(1))
                Sinfo_S.kicode = SkbCode_Kensaku(pathstr(2))
                Sinfo_S.arg = True
        End Select
        If Frm_Setubi.Created = True Then
            Msgflg = 1
        Else
            MDIFEL._ToolStrip_Select(7)
        End If
        Frm_Setubi.ClickFlg = False
    End Sub
    ''' <summary>
    ''' Closes the panel without touching the database; TreeMode and Combo1 keep their contents
    ''' until the next Add or Update refills them.
    ''' </summary>
    Private Sub CancelB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelB.Click
        UpdFrame.Visible = False
        TreeView1.SelectedNode.SelectedImageIndex = 8
        TreeView1.Enabled = True
    End Sub
    Private Sub UpdateB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateB.Click

        ' Commits the choice in Combo1 for the node that opened the panel: Add inserts a new link
        ' row and child node, Update rewrites the code in the existing rows and swaps the child
        ' node. The selected node is the same one because the tree was disabled when the panel
        ' opened. Names are resolved to codes again here rather than carried over from Combo_Read.
        Dim sisCode As String
        Dim stbCode As String
        Dim stbName As String
        Dim skbCode As String
        Dim skbName As String
        Dim Gcnt As Integer
        Dim GCntRs As Integer
        Dim pathstr() As String
        Dim str As String
        Dim sisRs As New DataTable
        ' treev_flg3 is set before any work, so it is 1 even when the change fails.
        treev_flg3 = 1

        Dim GRsCmd As System.Data.OleDb.OleDbCommand
        Dim GRs2Cmd As System.Data.OleDb.OleDbCommand
        GRsCmd = oConn.CreateCommand()
        GRs2Cmd = oConn.CreateCommand

        Try
            ' pathstr holds the selected node's names: site, then equipment, then device.
            pathstr = Split(TreeView1.SelectedNode.FullPath, "\")
            str = TreeMode
            Select Case str
                Case "Add"          '追加だったとき
                    Select Case TreeView1.SelectedNode.Level
                        Case 0
                            sisCode = SisCode_Kensaku(pathstr(0))
                            stbCode = StbCode_Kensaku(Combo1.Text)
                            GRsCmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結" & _
                                                  " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode"
                            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                            GRsCmd.Parameters("@scode").Value = sisCode
                            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                            GRsCmd.Parameters("@bcode").Value = stbCode
                            ' The existence check is repeated because the list was built when the
                            ' panel opened; a duplicate now goes to err1 and E637 instead of
                            ' inserting a second row.
                            Gcnt = CInt(GRsCmd.ExecuteScalar)
                            If Gcnt = 0 Then    '存在しなければ
                                ' An equipment link is a row with only the site and equipment
                                ' codes; devices are added later as separate rows carrying all
                                ' three.
                                GRs2Cmd.CommandText = "INSERT INTO 設備機器連結(施設コード, 設備コード) VALUES(@scode, @bcode)"
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                                GRs2Cmd.Parameters("@scode").Value = sisCode
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                                GRs2Cmd.Parameters("@bcode").Value = stbCode
                                GRs2Cmd.ExecuteNonQuery()
                                With TreeView1
                                    Dim s1, s2 As String
                                    s1 = pathstr(0)
                                    s2 = Combo1.Text
                                    ' The new node uses the same key pattern as Set_TreeMain, site
                                    ' name and combo text joined with a backslash, and the
                                    ' collapsed equipment image 2, so later FullPath splits and
                                    ' Find calls work on it.
                                    .Nodes.Find(s1, True)(0).Nodes.Add(s1 & "\" & s2, s2, 2)
                                End With
                            Else
                                GoTo err1
                            End If

                        Case 1
                            sisCode = SisCode_Kensaku(pathstr(0))   '施設コード
                            stbCode = StbCode_Kensaku(pathstr(1))   '設備コード
                            ' Adding under an equipment node: site and equipment come from the
                            ' path, the device from the combo text.
                            skbCode = SkbCode_Kensaku(Combo1.Text)  '機器コード              
                            GRsCmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結" & _
                                                  " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode AND 設備機器連結.機器コード=@kcode"
                            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                            GRsCmd.Parameters("@scode").Value = sisCode
                            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                            GRsCmd.Parameters("@bcode").Value = stbCode
                            GRsCmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
                            GRsCmd.Parameters("@kcode").Value = skbCode
                            Gcnt = CInt(GRsCmd.ExecuteScalar)
                            If Gcnt = 0 Then    '存在しなければ
                                GRs2Cmd.CommandText = "INSERT INTO 設備機器連結(施設コード, 設備コード, 機器コード) VALUES(@scode, @bcode, @kcode)"
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                                GRs2Cmd.Parameters("@scode").Value = sisCode
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                                GRs2Cmd.Parameters("@bcode").Value = stbCode
                                GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
                                GRs2Cmd.Parameters("@kcode").Value = skbCode
                                GRs2Cmd.ExecuteNonQuery()
                            Else
                                GoTo err1
                            End If
                            ' Only reached after the insert, because the duplicate case jumps to
                            ' err1.
                            With TreeView1
                                Dim s1, s2, s12 As String
                                s1 = pathstr(0)
                                s2 = pathstr(1)
                                s12 = s1 & "\" & s2
                                skbName = Combo1.Text
                                .Nodes.Find(s12, True)(0).Nodes.Add(s12 & "\" & skbName, skbName, 4)
                            End With
                    End Select
                Case "Update"       '変更だったとき
                    Select Case TreeView1.SelectedNode.Level - 1
                        Case 0
                            ' OleDb binds by position, so @updstb is added first to match its
                            ' place in the SET clause, ahead of the two WHERE codes.
                            GRs2Cmd.CommandText = "UPDATE 設備機器連結 SET 設備機器連結.設備コード=@updstb" & _
                                                   " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode"
                            stbCode = StbCode_Kensaku(Combo1.Text)
                            GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@updstb", System.Data.OleDb.OleDbType.Char, 3))
                            GRs2Cmd.Parameters("@updstb").Value = stbCode
                            sisCode = SisCode_Kensaku(pathstr(0))
                            GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                            GRs2Cmd.Parameters("@scode").Value = sisCode
                            ' stbCode is reused for the old code; the new code was already copied
                            ' into @updstb, so overwriting the variable does not change that
                            ' parameter.
                            stbCode = StbCode_Kensaku(pathstr(1))
                            GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                            GRs2Cmd.Parameters("@bcode").Value = stbCode
                            ' Every row for this site and the old equipment is moved to the new
                            ' code, including the device-less equipment row; Combo_Read refuses to
                            ' change equipment that has device nodes.
                            GRs2Cmd.ExecuteNonQuery()

                            With TreeView1         '設備を外して、施設内に新しい設備を設置する
                                Dim s1, s2, s3 As String
                                s1 = pathstr(0)
                                s2 = pathstr(1)
                                ' The old child is removed by key and a new one added with the new
                                ' name, so key and text match the new equipment. If the unchanged
                                ' name was kept in Combo1, the same code is written back and the
                                ' node is removed and added again under the same key.
                                .Nodes.Find(s1, True)(0).Nodes.RemoveByKey(s1 & "\" & s2)
                                s3 = Combo1.Text
                                .Nodes.Find(s1, True)(0).Nodes.Add(s1 & "\" & s3, s3, 2)
                            End With

                        Case 1
                            ' Device change: @updkki first, then site, equipment and the old
                            ' device code in WHERE order.
                            GRs2Cmd.CommandText = "UPDATE 設備機器連結 SET 設備機器連結.機器コード= @updkki" & _
                                                      " WHERE 設備機器連結.施設コード=@scode AND 設備機器連結.設備コード=@bcode AND 設備機器連結.機器コード=@kcode"
                            skbCode = SkbCode_Kensaku(Combo1.Text)
                            GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@updkki", System.Data.OleDb.OleDbType.Char, 3))
                            GRs2Cmd.Parameters("@updkki").Value = skbCode
                            sisCode = SisCode_Kensaku(pathstr(0))
                            GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
                            GRs2Cmd.Parameters("@scode").Value = sisCode
                            stbCode = StbCode_Kensaku(pathstr(1))
                            GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
                            GRs2Cmd.Parameters("@bcode").Value = stbCode
                            ' skbCode is overwritten with the old device code after its new value
                            ' was bound to @updkki.
                            skbCode = SkbCode_Kensaku(pathstr(2))
                            GRs2Cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@kcode", System.Data.OleDb.OleDbType.Char, 3))
                            GRs2Cmd.Parameters("@kcode").Value = skbCode
                            GRs2Cmd.ExecuteNonQuery()

                            With TreeView1         '機器を設備から外して、新しい機器を設置する
                                Dim s1, s2, s12, s3 As String
                                s1 = pathstr(0)
                                s2 = pathstr(1)
                                s12 = s1 & "\" & s2
                                s3 = pathstr(2)
                                ' The device node is swapped the same way under its equipment
                                ' parent.
                                .Nodes.Find(s12, True)(0).Nodes.RemoveByKey(s12 & "\" & s3)
                                s3 = Combo1.Text
                                .Nodes.Find(s12, True)(0).Nodes.Add(s12 & "\" & s3, s3, 4)
                            End With
                    End Select
            End Select
            ' Success path: close the panel, restore image 8 and expand whatever node is selected
            ' now, which for Add is the parent that received the new child, then return before
            ' err1.
            UpdFrame.Visible = False
            TreeView1.SelectedNode.SelectedImageIndex = 8
            TreeView1.SelectedNode.Expand()
            TreeView1.Enabled = True
            sisRs.Dispose()
            GRsCmd.Dispose()
            GRs2Cmd.Dispose()
            ' The Mid statement replaces the fifth character of intSaveInfo with "1" in place,
            ' without changing the string's length.
            Mid(intSaveInfo, 5, 1) = "1"
            Exit Sub
' err1 is reached only through GoTo from the two Add duplicate checks; it cleans up and reports
' E637 without touching the tree.
err1:
            sisRs.Dispose()
            GRsCmd.Dispose()
            GRs2Cmd.Dispose()
            System.Threading.Thread.Sleep(100)
            Dim errmsg As String = "項目の変更に失敗しました。(E637)"
            MessageBox.Show(errmsg, "変更ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            UpdFrame.Visible = False
            TreeView1.SelectedNode.SelectedImageIndex = 8
            TreeView1.Enabled = True
        Catch ex As Exception
            ' Exceptions, including failed lookups or an empty Find result being indexed, report
            ' E638, close the panel and re-enable the tree.
            System.Threading.Thread.Sleep(100)
            Dim errmsg As String = "項目の変更に失敗しました。(E638)" + vbCrLf + ex.Message
            MessageBox.Show(errmsg, "変更ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            UpdFrame.Visible = False
            TreeView1.SelectedNode.SelectedImageIndex = 8
            TreeView1.Enabled = True
        End Try
    End Sub
End Class
