''' <summary>
''' The main form: the stage's objects, their images and parameters, the frame loop and the drawing.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Index 0 is never filled. 面開始 puts stage line k in enemy(k), so a stage may hold at most 1000
    ''' objects, and c_enemy.接触判定 relies on each object's 番号 matching its index here.
    ''' </summary>
    Public enemy(1000) As c_enemy               '面の物体：1から、ステージファイルのk行目がenemy(k)
    Public 物体の合計 As Integer
    ''' <summary>
    ''' The second index runs 0 to 3, matching 生きる画像 through 第三の姿. A state with no image file stays
    ''' Nothing.
    ''' </summary>
    Public 敵の画像(30, 3) As Image             '(種類, 状態)
    Public 敵のパラメーター(30) As c_epara
    ''' <summary>
    ''' Slot 0 is never created, so 敵の弾の残弾確認 can use 0 to mean no slot is free.
    ''' </summary>
    Public e_weapon(30) As c_weapon             '敵の弾：1から
    ''' <summary>
    ''' Five player shots can be in flight at once. A Z press with all five busy fires nothing.
    ''' </summary>
    Public weapon(5) As c_weapon                'イェアの弾：1から
    Public 弾の画像(0, 0) As Image              '(種類, 0)
    Public スクロール位置x As Integer
    Public スクロール位置y As Integer
    Public イェア As c_iea
    Public ゲームモード As Integer              '1 プレイ中、2 ゲームオーバー、3 面クリア、4 ミス、5 ゲームクリア
    Public 待ち時間 As Integer
    Public スコア As Integer
    Public 面 As Integer
    Public Const 横移動距離 As Integer = 8
    Public Const 弾の速さ As Integer = 20
    ''' <summary>
    ''' Left, Right and Space mirror the key state. Z is a latch that is set on press and cleared by
    ''' the frame that consumes it, so holding Z fires only once.
    ''' </summary>
    Dim 左キー, 右キー, スペースキー, Zキー As Boolean
    Const データフォルダ As String = "data/"

    'カンマ区切りの行の「位置」番目（1が最初）のカラムを返し、位置を一つ進める
    Public Function 文字抽出(ByVal 行のデータ As String, ByRef 位置 As Integer) As String
        文字抽出 = 行のデータ.Split(","c)(位置 - 1).Trim()
        位置 += 1
    End Function

    '二つの四角が重なっていれば1、重なっていなければ0
    Public Function 範囲接触判定(ByVal x1 As Double, ByVal y1 As Double, ByVal w1 As Double, ByVal h1 As Double, _
                                ByVal x2 As Double, ByVal y2 As Double, ByVal w2 As Double, ByVal h2 As Double) As Integer
        ' Comparisons are strict, so boxes that only share an edge do not touch: x1=0, w1=10,
        ' x2=10 gives 10 < 10, which is false.
        If x1 < x2 + w2 And x2 < x1 + w1 And y1 < y2 + h2 And y2 < y1 + h1 Then Return 1
        Return 0
    End Function

    '空いている敵の弾の番号、なければ0
    Public Function 敵の弾の残弾確認() As Integer
        ' Scans from slot 1 and returns the lowest free slot.
        For i As Integer = 1 To UBound(e_weapon)
            If e_weapon(i).発射確認 = 0 Then Return i
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Parameters and images must be loaded before 面開始, because c_enemy.初期設定 copies from 敵の画像 and
    ''' 敵のパラメーター.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim i, 位置, 種類 As Integer
        'パラメーター表：種類,名前,耐久力,乗れる判定,当たったら死ぬか判定,踏んで倒せるか判定,弾がすり抜けるか判定,落ちて死ぬか判定,突いて倒せるか判定
        For Each 行 As String In IO.File.ReadAllLines(データフォルダ & "parameter.csv")
            位置 = 1
            種類 = 文字抽出(行, 位置)
            敵のパラメーター(種類) = New c_epara
            With 敵のパラメーター(種類)
                .名前 = 文字抽出(行, 位置)
                .耐久力 = 文字抽出(行, 位置)
                .乗れる判定 = 文字抽出(行, 位置)
                .当たったら死ぬか判定 = 文字抽出(行, 位置)
                .踏んで倒せるか判定 = 文字抽出(行, 位置)
                .弾がすり抜けるか判定 = 文字抽出(行, 位置)
                .落ちて死ぬか判定 = 文字抽出(行, 位置)
                .突いて倒せるか判定 = 文字抽出(行, 位置)
            End With
            '画像は data/e種類_状態.png、その種類が見せる状態の分だけある
            For i = c_enemy.生きる画像 To c_enemy.第三の姿
                ' Type 4 in state 1 gives data/e4_1.png.
                Dim 画像パス As String = データフォルダ & "e" & 種類 & "_" & i & ".png"
                If IO.File.Exists(画像パス) Then 敵の画像(種類, i) = Image.FromFile(画像パス)
            Next
        Next
        弾の画像(c_weapon.弾の種類_銃, 0) = Image.FromFile(データフォルダ & "tama.png")
        ' Bullet objects are created once here and reused. 面開始 only resets them.
        For i = 1 To UBound(e_weapon)
            e_weapon(i) = New c_weapon
        Next
        For i = 1 To UBound(weapon)
            weapon(i) = New c_weapon
        Next

        イェア = New c_iea
        イェア.残機 = 3
        スコア = 0
        面 = 1
        面開始()
        ' The timer starts last so the first tick sees a fully built stage.
        Timer1.Start()
    End Sub

    '今の面を最初から始める
    Sub 面開始()
        Dim i As Integer
        ' Each line of stage{面}.csv becomes one object.
        Dim 行() As String = IO.File.ReadAllLines(データフォルダ & "stage" & 面 & ".csv")
        物体の合計 = 行.Length
        ' Objects left over from a longer earlier stage stay in the array, but every loop stops at
        ' 物体の合計.
        For i = 1 To 物体の合計
            enemy(i) = New c_enemy
            ' Passing i as 番号 keeps the index rule that 接触判定 depends on.
            enemy(i).初期設定(i, 行(i - 1))
        Next
        イェア.初期設定()
        For i = 1 To UBound(e_weapon)
            e_weapon(i).未発射()
        Next
        For i = 1 To UBound(weapon)
            weapon(i).未発射()
        Next
        スクロール位置x = 0
        スクロール位置y = 0
        ゲームモード = 1
    End Sub

    ''' <summary>
    ''' Declared Friend so tests can drive frames directly.
    ''' </summary>
    Friend Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Dim i, j As Integer
        ' Modes 2 and 5 have no case, so after game over or game clear the world freezes and only
        ' repaints.
        Select Case ゲームモード
            Case 1
                イェア.前の位置x = イェア.x
                イェア.前の位置y = イェア.y
                If 左キー Then イェア.横移動(-横移動距離)
                If 右キー Then イェア.横移動(横移動距離)
                '着地中は前のフレームの着地で決まるので、重力移動の前にジャンプする
                If スペースキー Then イェア.ジャンプ(c_iea.イエアのジャンプ力, 1)
                ' The shot starts 15 pixels right of and 25 below the player's corner and flies
                ' left or right according to the facing.
                If Zキー Then
                    Zキー = False
                    For i = 1 To UBound(weapon)
                        If weapon(i).発射確認 = 0 Then
                            weapon(i).初期設定(イェア.x + 15, イェア.y + 25, c_weapon.弾の種類_銃, c_weapon.弾の動きの種類_直進, _
                                              If(イェア.画像の状態 = c_iea.左向き, -弾の速さ, 弾の速さ), 0)
                            Exit For
                        End If
                    Next
                End If
                イェア.重力移動()

                ' Enemies move first, so the player's checks below use this frame's positions.
                For i = 1 To 物体の合計
                    enemy(i).移動(イェア)
                    enemy(i).弾発射()
                Next
                '踏むのが当たるより先
                For i = 1 To 物体の合計
                    ' Stops as soon as a check changes the mode, so touching two enemies at once
                    ' costs only one life.
                    If ゲームモード <> 1 Then Exit For
                    イェア.踏んだぜ(enemy(i))
                    イェア.突いたぜ(enemy(i))
                    イェア.当たり判定(enemy(i))
                Next

                ' Player shots keep moving and testing every object whatever the mode.
                For i = 1 To UBound(weapon)
                    weapon(i).移動()
                    For j = 1 To 物体の合計
                        weapon(i).当たり判定(enemy(j))
                    Next
                Next
                For i = 1 To UBound(e_weapon)
                    If ゲームモード <> 1 Then Exit For
                    e_weapon(i).移動()
                    e_weapon(i).イェア当たり判定()
                Next

                ' The countdown drops by one per frame, so the value is a number of frames.
                If イェア.無敵時間 > 0 Then イェア.無敵時間 -= 1
                イェア.スクロール調整()
            ' Mode 3 always goes on to stage 2, and mode 4 restarts the current stage. A 待ち時間 of
            ' zero or less restarts on the next frame.
            Case 3, 4
                待ち時間 -= 1
                If 待ち時間 <= 0 Then
                    If ゲームモード = 3 Then
                        面 = 2
                        メッセージ.Visible = False
                    End If
                    面開始()
                End If
        End Select
        ' Repaint runs in every mode.
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Drawing order sets the overlap: objects, enemy shots, player shots, the player on top, then
    ''' the status text.
    ''' </summary>
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim i As Integer
        For i = 1 To 物体の合計
            enemy(i).画面表示(e.Graphics)
        Next
        For i = 1 To UBound(e_weapon)
            e_weapon(i).画面表示(e.Graphics)
        Next
        For i = 1 To UBound(weapon)
            weapon(i).画面表示(e.Graphics)
        Next
        イェア.画面表示(e.Graphics)
        e.Graphics.DrawString("SCORE " & スコア & "    LIFE " & イェア.残機, Me.Font, Brushes.Black, 10, 10)
    End Sub

    Friend Sub Form1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        キー設定(e.KeyCode, True)
    End Sub

    Private Sub Form1_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        キー設定(e.KeyCode, False)
    End Sub

    ''' <summary>
    ''' A Z release is ignored, since only the frame that fires clears the latch.
    ''' </summary>
    Sub キー設定(ByVal キー As Keys, ByVal 押した As Boolean)
        Select Case キー
            Case Keys.Left : 左キー = 押した
            Case Keys.Right : 右キー = 押した
            Case Keys.Space : スペースキー = 押した
            Case Keys.Z : If 押した Then Zキー = True
        End Select
    End Sub
End Class
