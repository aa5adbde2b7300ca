' Holds state shared across the program's forms, such as window and load flags, grid row limits,
' log and path names, an OleDb connection, print margin values and a record of three codes, plus
' helpers for highlighting a grid row and checking characters. The fields carry no logic here, so
' any form can set them and any other can read them, and each value persists for the life of the
' process. The grid routine uses cell colours to mark the selected row, and the two check
' functions test a string one character at a time.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing

Module SetubiModule

    Public Const NO1_PS As String = "<PS_PART_1>"
    Public Const NO2_PS As String = "<PS_PART_2>"
    Public Const NO3_PS As String = "<PS_PART_3>"
    Public Const NO4_PS As String = "<PS_PART_4>"
    Public Const NO5_PS As String = "<PS_PART_5>"
    '-------------------------------------------
    Public WinIdx As Short                                  'Active Window index No.

    Public Msgflg As Integer                                'Window Close 保護
    Public Msgflg_R As Integer                              'R01 Dedicate flg

    Public mst1_flg1 As Integer                             'Msti Formload flg1
    Public mst1_flg2 As Integer                             'Msti Formload flg2

    Public kalloc_flg1 As Integer
    Public kalloc_flg2 As Integer
    Public kalloc_flg3 As Integer

    Public treek_flg1 As Integer                            '科目属性TreeView柄  flg1
    Public treek_flg2 As Integer                            '科目属性TreeView柄  flg2

    Public treev_flg1 As Integer                            '勘定項目明細簿TreeView柄  flg1
    Public treev_flg2 As Integer                            '勘定項目明細簿TreeView柄  flg2
    Public treev_flg3 As Integer                            '勘定項目明細簿TreeView柄  flg3

    Public search_flg1 As Integer                           '検索   flg1
    Public search_flg2 As Integer                           '検索   flg2
    Public search_flg3 As Integer                           '検索   flg3
    Public search_flg4 As Integer                           '検索   flg4

    Public Const MAX_COUNT As Short = 1000                  'MSFGrid MAX
    Public Const MIN_COUNT As Short = 4                     'MSFGrid MIN
    Public LogError As String                              ' ｴﾗｰLog File
    Public LogDBname As String

    Public strHostName As String                            'Host Name
    Public LogFile As String                                'Log File name
    Public ExePath As String
    Public MaxCount As Short                                'MSFグリッドの最大行数
    Public intMenuStripHigh As Integer                      'MDI親のメニューバーの高さ
    Public intToolStripHigh As Integer                      'MDI親のツールバーの高さ

    Public flgToolStripVisible As Boolean                   'MDI親のツールバーの有無保持
    Public FormStateMax As Boolean                          'MDI子のウィンドが最大化

    Public intSaveInfo As String                            '会計期間
    Public oConn As OleDb.OleDbConnection


    Public Structure PrintMargin
        '印刷のマージン設定にて使用する
        Dim HardX As Integer      'セットされているプリンタのHard-X
        Dim HardY As Integer      'セットされているプリンタのHard-Y
        Dim Left As Integer       '左マージン
        Dim Top As Integer        '上マージン
        Dim Right As Integer      '右マージン
        Dim Bottom As Integer     '下マージン
        Dim PaperWidth As Integer    '用紙の幅
        Dim PaperHeight As Integer   '用紙の高さ
        Dim Landscape As Boolean     '印刷の向き、横：True、縦：False
    End Structure

    Public Structure SETUBIINFO
        Dim arg As Boolean      'true=をあらかじめ登録
        Dim sicode As String
        Dim secode As String
        Dim kicode As String
    End Structure

    Public Sinfo_S As SETUBIINFO
    Public Sinfo_R As String

    Public MajoVer As Integer
    Public cDBpath As String            'テンプレートの場所を取得する為のパス
    Public FolderName As String

    ''' <summary>
    ''' Moves the highlight in the grid to MsRow and reports the new selection through GridRow.
    ''' Column 1 text colour decides which row is already highlighted, so this routine should be the
    ''' only code that paints white text in the grid.
    ''' </summary>
    Public Sub MSHFlexGrid_Hanten(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef MsRow As Integer, ByRef GridRow As Integer)
        '---------------------------------------------------------------------
        '｢MsFlexGrid｣上の対称身を反転する
        '入力:MsFlexGrid As AxMSHFlexGridLib.AxMSHFlexGrid
        '     MsRow As Integer
        '     GridRow As Integer
        '出力:
        '---------------------------------------------------------------------
        '---- 対称身の行番号を取得 ---------------------
        Dim MsCol As Integer
        Dim intRow As Integer

        '1行しか無いとき（行番号＝１）
        If MsFlexGrid.Rows = 1 Then
            GridRow = 0
            Exit Sub
        End If

        ' Every cell is painted by moving the Col and Row cursor, so afterwards the current cell
        ' is left at the last cell visited. Callers that depend on the current cell must set it
        ' again.
        With MsFlexGrid
            .Visible = False            'グリッドを不表示にする
            .SuspendLayout()            'グリッドの一時描画休止

            '下地の設定戻し
            For intRow = 1 To .Rows - 1
                .Col = 1
                .Row = intRow

                '選択行が対象の場合
                If .CellForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(15)) Then
                    '塗り色を元に戻す
                    For MsCol = 1 To .Cols - 1
                        .Col = MsCol
                        .CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80FFFF)
                        .CellForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(0))
                    Next MsCol
                    ' Only the first marked row is restored. For example, with Rows=5, row 2
                    ' highlighted and MsRow=3, row 2 is cleared, row 3 is painted and GridRow
                    ' becomes 3.
                    GoTo Msflex_Hanten2
                End If
            Next intRow

Msflex_Hanten2:
            '対称身の下地の設定
            If MsRow <> 0 Then
                For MsCol = 1 To .Cols - 1
                    .Col = MsCol
                    .Row = MsRow
                    .CellBackColor = System.Drawing.ColorTranslator.FromOle(&H8000000D)
                    .CellForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(15))
                Next MsCol
            End If
            .ResumeLayout(False)        'グリッドの一時描画再開
            .Visible = True             'グリッドを表示
        End With
        GridRow = MsRow
    End Sub

    Public Function NumberCheck(ByRef Number As String) As Boolean
        '--------------------------------------------------------
        '｢Number｣に入力されているのが数値かを調べる
        '入力:Number As String
        '出力:True：数値
        '     False：数値以外
        '--------------------------------------------------------
        Dim StWork As String
        Dim intCount As Integer
        Dim intLen As Integer
        Dim NumberFlg As Boolean

        ' Starts as True, so an empty string passes. Each character is tested on its own and the
        ' loop stops at the first failure.
        NumberFlg = True
        intLen = Len(Number)

        For intCount = 1 To intLen
            StWork = Mid(Number, intCount, 1)
            ' The minus sign is accepted in any position and any number of times, so "-12", "1-2"
            ' and "--" all return True, while "1a" returns False.
            If StWork <> "-" Then
                If Not IsNumeric(StWork) Then
                    NumberFlg = False
                    GoTo Number_Check_EndP
                End If
            End If
        Next
Number_Check_EndP:

        NumberCheck = NumberFlg
    End Function

    Public Function AbcCheck(ByRef Number As String) As Boolean
        '--------------------------------------------------------
        '｢Abc｣に入力されているのが英文字かを調べる
        '入力:Number As String
        '出力:True：英文字
        '     False：英文字以外
        '--------------------------------------------------------
        Dim StWork As String
        Dim intCount As Integer
        Dim intLen As Integer
        Dim NumberFlg As Boolean

        ' Starts as True, so an empty string returns True. For example, "Ab" returns True and "A1"
        ' returns False at its second character.
        NumberFlg = True
        intLen = Len(Number)

        For intCount = 1 To intLen
            StWork = Mid(Number, intCount, 1)
            ' A character passes only if it falls within A to Z or within a to z. Digits, spaces
            ' and symbols stop the loop at once.
            If (StWork < "A" Or StWork > "Z") And (StWork < "a" Or StWork > "z") Then
                NumberFlg = False
                GoTo Abc_Check_EndP
            End If
        Next
Abc_Check_EndP:

        AbcCheck = NumberFlg
    End Function

End Module
