' Shows and edits the three level names, the record name and the three level descriptions kept in
' the ItemName and ItemInfo sections of the INI file at iniFileName, and keeps the shared myStep,
' myRireki and myInfo values in step with that file. On load the file fills both the shared values
' and the text boxes. Saving checks the four names with Txt_Check, then writes all seven keys in a
' chain that stops at the first failed write. After the writes, the shared values are either
' copied from the text boxes or re-read with Cache_Reload. The Enter key moves focus from one
' field to the next and finally to the save button.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class Frm_Option

    Private Sub SetForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs however the form closes, including through Button1, so the MDIFEL toolbar button is
        ' unchecked each time.
        MDIFEL.ToolStripButton13.Checked = False
    End Sub


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every read below uses the same 256-character buffer. A zero return from a read with a
        ' non-empty default is treated as an error. When that happens, the jump to Exit_Form1_load
        ' skips all later reads and text box assignments.
        Dim ret As Integer
        Dim mystr As New StringBuilder
        mystr.Capacity = 256
        ret = GetPrivateProfileString("ItemName", "Step1", "施設", mystr, mystr.Capacity, iniFileName)
        If (ret <> 0) Then
            myStep1 = mystr.ToString
        Else
            GoTo Exit_Form1_load
        End If

        ret = GetPrivateProfileString("ItemName", "Step2", "設備", mystr, mystr.Capacity, iniFileName)
        If (ret <> 0) Then
            myStep2 = mystr.ToString
        Else
            GoTo Exit_Form1_load
        End If

        ret = GetPrivateProfileString("ItemName", "Step3", "機器", mystr, mystr.Capacity, iniFileName)
        If (ret <> 0) Then
            myStep3 = mystr.ToString
        Else
            GoTo Exit_Form1_load
        End If

        ' The name boxes are filled only after all three names have been read. If Step3 fails,
        ' Step1Name and Step2Name stay unfilled even though myStep1 and myStep2 are already set.
        Step1Name.Text = myStep1
        Step2Name.Text = myStep2
        Step3Name.Text = myStep3

        'メンテナンス名の読込み
        ret = GetPrivateProfileString("ItemName", "rireki", "故障", mystr, mystr.Capacity, iniFileName)
        If (ret <> 0) Then
            myRireki = mystr.ToString
        Else
            GoTo Exit_Form1_load
        End If
        RirekiName.Text = myRireki

        '階層説明の読込み
        ret = GetPrivateProfileString("ItemInfo", "Step1", "", mystr, mystr.Capacity, iniFileName)
        If (ret <> 0) Then
            myInfo1 = mystr.ToString
        Else
            ' In VB, = Nothing is true for an empty string. An empty read therefore stores
            ' Nothing, and the matching text box is shown blank.
            If (mystr.ToString = Nothing) Then
                myInfo1 = Nothing
            Else
                GoTo Exit_Form1_load
            End If
        End If

        ret = GetPrivateProfileString("ItemInfo", "Step2", "", mystr, mystr.Capacity, iniFileName)
        If (ret <> 0) Then
            myInfo2 = mystr.ToString
        Else
            If (mystr.ToString = Nothing) Then
                myInfo2 = Nothing
            Else
                GoTo Exit_Form1_load
            End If
        End If

        ret = GetPrivateProfileString("ItemInfo", "Step3", "", mystr, mystr.Capacity, iniFileName)
        If (ret <> 0) Then
            myInfo3 = mystr.ToString
        Else
            If (mystr.ToString = Nothing) Then
                myInfo3 = Nothing
            Else
                GoTo Exit_Form1_load
            End If
        End If

        Step1Info.Text = myInfo1
        Step2Info.Text = myInfo2
        Step3Info.Text = myInfo3


        Exit Sub

Exit_Form1_load:
        ' The code comes from GetLastError, which is read before MessageBox.Show so that the
        ' window call cannot change it.
        ret = GetLastError()
        MessageBox.Show("初期情報の読込みに失敗しました。" & vbCrLf & "(" & ret.ToString & ")", "初期設定", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves in a fixed order: validate the names, write the names, write the descriptions, then
    ''' update the shared values. Each step runs only while ret is non-zero.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim ret As Integer
        Dim w1 As String
        Dim w2 As String
        Dim w3 As String
        Dim w4 As String
        Dim n As Integer

        ' Checking stops at the first box that fails. Txt_Check has already shown its message and
        ' moved focus to that box.
        If (Txt_Check(Step1Name) = False) Then
            Exit Sub
        End If
        If (Txt_Check(Step2Name) = False) Then
            Exit Sub
        End If
        If (Txt_Check(Step3Name) = False) Then
            Exit Sub
        End If

        If (Txt_Check(RirekiName) = False) Then
            Exit Sub
        End If
        w1 = Step1Name.Text
        w2 = Step2Name.Text
        w3 = Step3Name.Text
        w4 = RirekiName.Text

        '設定値を書き込み
        ret = WritePrivateProfileString("ItemName", "step1", w1, iniFileName)
        If (ret <> 0) Then
            ret = WritePrivateProfileString("ItemName", "step2", w2, iniFileName)
        End If
        If (ret <> 0) Then
            ret = WritePrivateProfileString("ItemName", "step3", w3, iniFileName)
        End If
        If (ret <> 0) Then
            ret = WritePrivateProfileString("ItemName", "rireki", w4, iniFileName)
        End If
        If (ret <> 0) Then
            w1 = Step1Info.Text
            w2 = Step2Info.Text
            w3 = Step3Info.Text
            ' A blank description is written as an empty value, so no earlier value is kept.
            If (Len(Trim(w1)) > 0) Then
                ret = WritePrivateProfileString("ItemInfo", "step1", w1, iniFileName)
            Else
                ret = WritePrivateProfileString("ItemInfo", "step1", "", iniFileName)
            End If
        End If
        If (ret <> 0) Then
            If (Len(Trim(w2)) > 0) Then
                ret = WritePrivateProfileString("ItemInfo", "step2", w2, iniFileName)
            Else
                ret = WritePrivateProfileString("ItemInfo", "step2", "", iniFileName)
            End If
        End If
        If (ret <> 0) Then
            If (Len(Trim(w3)) > 0) Then
                ret = WritePrivateProfileString("ItemInfo", "step3", w3, iniFileName)
            Else
                ret = WritePrivateProfileString("ItemInfo", "step3", "", iniFileName)
            End If
        End If

        ' The shared values take the text exactly as typed, untrimmed, so they match what the
        ' boxes show.
        If (ret <> 0) Then
            myStep1 = Step1Name.Text
            myStep2 = Step2Name.Text
            myStep3 = Step3Name.Text
            myRireki = RirekiName.Text
            myInfo1 = Step1Info.Text
            myInfo2 = Step2Info.Text
            myInfo3 = Step3Info.Text
            MessageBox.Show("初期情報の登録が完了しました。", "初期設定", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Button1.Focus()
        Else
            ' On failure the cached values are read back from the file, so they match what it holds.
            n = GetLastError()
            Cache_Reload()
            MessageBox.Show("初期情報の書込みに失敗しました。" & vbCrLf & "(" & n.ToString & ")", "初期設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Each key is re-read with its current shared value as the default, so a key that cannot be
    ''' found keeps its cached value. Return values are ignored.
    ''' </summary>
    Private Sub Cache_Reload()
        Dim mystr As New StringBuilder
        mystr.Capacity = 256
        GetPrivateProfileString("ItemName", "Step1", myStep1, mystr, mystr.Capacity, iniFileName)
        myStep1 = mystr.ToString
        GetPrivateProfileString("ItemName", "Step2", myStep2, mystr, mystr.Capacity, iniFileName)
        myStep2 = mystr.ToString
        GetPrivateProfileString("ItemName", "Step3", myStep3, mystr, mystr.Capacity, iniFileName)
        myStep3 = mystr.ToString
        GetPrivateProfileString("ItemName", "rireki", myRireki, mystr, mystr.Capacity, iniFileName)
        myRireki = mystr.ToString
        GetPrivateProfileString("ItemInfo", "Step1", myInfo1, mystr, mystr.Capacity, iniFileName)
        myInfo1 = mystr.ToString
        GetPrivateProfileString("ItemInfo", "Step2", myInfo2, mystr, mystr.Capacity, iniFileName)
        myInfo2 = mystr.ToString
        GetPrivateProfileString("ItemInfo", "Step3", myInfo3, mystr, mystr.Capacity, iniFileName)
        myInfo3 = mystr.ToString
    End Sub

    ''' <summary>
    ''' Returns True only if the box passes three checks, tried in order: it is not blank, it has at
    ''' most six characters, and it is not purely numeric. On the first failed check it shows a
    ''' message, focuses the box and returns False.
    ''' </summary>
    Private Function Txt_Check(ByVal Txtmoji As TextBox) As Boolean
        Dim mojij As String
        Txt_Check = True
        'スペースのみor未入力
        If Len(Trim(Txtmoji.Text)) = 0 Then
            MessageBox.Show("入力してください。", "初期設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Txtmoji.Focus()
            Txt_Check = False
            Exit Function
        End If
        ' Len counts every character, including leading and trailing spaces. For example, "
        ' ABCDEF" is 7 characters and is rejected.
        If Len(Txtmoji.Text) > 6 Then
            MessageBox.Show("文字数が多すぎます。", "初期設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Txtmoji.Focus()
            Txt_Check = False
            Exit Function
        End If
        '半角にする
        mojij = StrConv(Txtmoji.Text, vbNarrow)
        '数字判定
        If IsNumeric(mojij) = True Then
            MessageBox.Show("数値のみの入力は不可です。", "初期設定", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Txtmoji.Focus()
            Txt_Check = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Pressing Enter moves focus in the order Step1Name, Step2Name, Step3Name, Step1Info.
    ''' Step1Info is also handled here, but no branch matches it, so StepInfo_KeyPress alone moves
    ''' its focus.
    ''' </summary>
    Private Sub StepName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Step1Name.KeyPress, Step2Name.KeyPress, Step3Name.KeyPress, Step1Info.KeyPress
        Dim n As Integer = AscW(e.KeyChar)
        If (n = 13) Then
            If (sender.Equals(Step1Name)) Then
                Step2Name.Focus()
            ElseIf (sender.Equals(Step2Name)) Then
                Step3Name.Focus()
            ElseIf (sender.Equals(Step3Name)) Then
                Step1Info.Focus()
            End If
        End If
        e.KeyChar = ChrW(n)

        If (n = 0) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Continues the Enter chain: Step1Info, Step2Info, Step3Info, RirekiName and then Button2, so
    ''' pressing Enter on the last field leaves the save button focused.
    ''' </summary>
    Private Sub StepInfo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Step1Info.KeyPress, Step2Info.KeyPress, Step3Info.KeyPress, RirekiName.KeyPress

        Dim n As Integer = AscW(e.KeyChar)
        If (n = 13) Then
            If (sender.Equals(Step1Info)) Then
                Step2Info.Focus()
            ElseIf (sender.Equals(Step2Info)) Then
                Step3Info.Focus()
            ElseIf (sender.Equals(Step3Info)) Then
                RirekiName.Focus()
            ElseIf (sender.Equals(RirekiName)) Then
                Button2.Focus()
            End If
        End If
        e.KeyChar = ChrW(n)

        If (n = 0) Then
            e.Handled = True
        End If

    End Sub

End Class
