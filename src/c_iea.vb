''' <summary>
''' Holds the hero's world position, vertical speed, image set, lives and invincibility, and moves
''' the hero in response to gravity, input and contact with c_enemy objects. 初期設定 must run first,
''' because every other method reads width and height from 画像(パワーアップ状態, 画像の状態). 重力移動 and 横移動 change
''' the position, and スクロール調整 then drags Form1's scroll offsets so the hero stays inside fixed
''' window bands. 当たり判定, 踏んだぜ and 突いたぜ resolve enemy contact and update Form1's score and game mode.
''' 死亡処理 ends a life by switching Form1.ゲームモード and showing a message.
''' </summary>
Public Class c_iea
    Public x As Double          'x座標
    Public y As Double          'y座標
    Public 速度_y As Double     '上下速度
    Public 加速度_y As Double   '上下加速度
    Public Const イエアのジャンプ力 As Double = -18
    ''' <summary>
    ''' 初期設定 fills only rows 0 to 1 and columns 1 to 3, so column 0 stays Nothing.
    ''' </summary>
    Public 画像(100, 10) As Image     '画像型2次元配列の宣言
    ''' <summary>
    ''' 重力移動 clears this to 0 on every call, and only a landing in 当たり判定 sets it back to 1, so ジャンプ
    ''' sees 1 only after a landing since the last gravity step.
    ''' </summary>
    Public 着地中 As Integer    '着地中は1
    ''' <summary>
    ''' These bounds are relative to the scroll origin: x is kept between 200 and 550, and the feet
    ''' (y plus image height) between 250 and 500.
    ''' </summary>
    Public Const スクロール限界位置右 As Integer = 550
    Public Const スクロール限界位置左 As Integer = 200
    Public Const スクロール限界位置上 As Integer = 250
    Public Const スクロール限界位置下 As Integer = 500
    Dim 画像パス(100, 10) As String   '画像のパスを格納する2次元配列
    Dim 画像フォルダ As String  '画像が格納されているフォルダの名前を格納する
    Public Const 右向き As Integer = 1          '1のとき右向き：変更できない
    Public Const 左向き As Integer = 2          '2のとき左向き：変更できない
    Public Const 死亡 As Integer = 3            '3のとき死亡：変更できない
    Public 画像の状態 As Integer                '画像の状態
    ''' <summary>
    ''' Only ノーマル and パワーアップ are used as values, and they are also the row index into 画像.
    ''' </summary>
    Public パワーアップ状態 As Integer          '2次元配列の１次元目の添え字番号に使われる
    Public Const ノーマル As Integer = 0        '変更できない
    Public Const パワーアップ As Integer = 1    '数値を変更できる
    Public 無敵時間 As Integer                  '無敵時間
    Public 残機 As Integer                      '残機
    ''' <summary>
    ''' 当たり判定 compares 前の位置y with the enemy top to tell whether the hero came from above, and
    ''' nothing in this class assigns it.
    ''' </summary>
    Public 前の位置x As Integer                 'x座標フレームごとに取得
    Public 前の位置y As Integer                 'y座標フレームごとに取得

    ''' <summary>
    ''' 残機 is not reset here, so lives carry over across calls.
    ''' </summary>
    Sub 初期設定()
        x = 100
        y = 100
        速度_y = 0
        加速度_y = 1.7
        着地中 = 0
        パワーアップ状態 = ノーマル
        無敵時間 = 0

        画像フォルダ = "data/"
        画像の状態 = 右向き

        '================================================================
        '　下記のファイル名を変更することにより異なるイメージ画像を
        '読み込める（ただしゲームとして状態遷移するのであればコード修正必要）
        '================================================================
        画像パス(ノーマル, 右向き) = 画像フォルダ & "iear.png"
        画像パス(ノーマル, 左向き) = 画像フォルダ & "ieal.png"
        画像パス(ノーマル, 死亡) = 画像フォルダ & "dead_of_iea.png"

        画像パス(パワーアップ, 右向き) = 画像フォルダ & "ieamomor.png"
        画像パス(パワーアップ, 左向き) = 画像フォルダ & "ieamomol.png"
        画像パス(パワーアップ, 死亡) = 画像フォルダ & "dead_of_iea.png"

        ' Image.FromFile throws if any of the six paths cannot be loaded.
        Dim i, j As Integer         'ｉとｊを整数型として宣言
        For i = 0 To 1              'ｉを0～1まで繰り返す
            For j = 1 To 3          'ｊを1～3まで繰り返す
                画像(i, j) = Image.FromFile(画像パス(i, j))
            Next j
        Next i
    End Sub

    Sub 画面表示(ByVal g As Graphics)       'Graphics型を受け取る
        ' Blink example: 無敵時間 values whose remainder by 6 is 0, 1 or 2 (20, 19, 18) are hidden,
        ' and 17, 16 and 15 are drawn, so the hero flickers in steps of three.
        If 無敵時間 > 0 And 無敵時間 Mod 6 <= 2 Then '無敵時間が0より大きくかつ6でわって2以下なら何もしない 
        Else
            ' World coordinates become screen coordinates by subtracting Form1's scroll offsets.
            g.DrawImage(画像(パワーアップ状態, 画像の状態), CInt(x - Form1.スクロール位置x), CInt(y - Form1.スクロール位置y), _
                画像(パワーアップ状態, 画像の状態).Width, 画像(パワーアップ状態, 画像の状態).Height)
        End If
    End Sub

    ''' <summary>
    ''' Position moves by the old speed before gravity is added: from 速度_y = -18, y drops by 18 and
    ''' the speed becomes -16.3.
    ''' </summary>
    Sub 重力移動()
        If Form1.ゲームモード = 1 Then
            y = y + 速度_y
            速度_y = 速度_y + 加速度_y
            着地中 = 0

            ' The test uses world y, so once the feet pass 600 the hero dies wherever the screen
            ' is scrolled.
            If y + 画像(パワーアップ状態, 画像の状態).Height > 600 Then
                死亡処理()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A distance of zero keeps the current facing, and only the left edge is clamped.
    ''' </summary>
    Sub 横移動(ByVal h_横移動距離 As Integer)
        x = x + h_横移動距離
        If h_横移動距離 < 0 Then
            画像の状態 = 左向き
        ElseIf h_横移動距離 > 0 Then
            画像の状態 = 右向き
        End If
        If x <= 0 Then
            x = 0
        End If
    End Sub

    Sub スクロール調整()
        ' Example: scroll 0, x 600 gives a scroll of 50, putting the hero at screen x 550.
        If x >= Form1.スクロール位置x + スクロール限界位置右 Then
            Form1.スクロール位置x = CInt(x - スクロール限界位置右)
        End If
        If x <= Form1.スクロール位置x + スクロール限界位置左 Then
            Form1.スクロール位置x = CInt(x - スクロール限界位置左)
        End If
        ' Only the horizontal scroll is clamped, so the vertical scroll can go negative.
        If Form1.スクロール位置x <= 0 Then
            Form1.スクロール位置x = 0
        End If
        ' Example: y 100, height 50, scroll 0 puts the feet at 150, which is at most 250, so the
        ' scroll becomes 100 - 250 + 50 = -100.
        If y + 画像(パワーアップ状態, 画像の状態).Height <= Form1.スクロール位置y + スクロール限界位置上 Then
            Form1.スクロール位置y = CInt(y - スクロール限界位置上 + 画像(パワーアップ状態, 画像の状態).Height)
        End If
        If y + 画像(パワーアップ状態, 画像の状態).Height >= Form1.スクロール位置y + スクロール限界位置下 Then
            Form1.スクロール位置y = CInt(y - スクロール限界位置下 + 画像(パワーアップ状態, 画像の状態).Height)
        End If
    End Sub

    ''' <summary>
    ''' The speed is overwritten rather than added, and a flag of 0 forces the jump even in mid-air.
    ''' </summary>
    Sub ジャンプ(ByVal h_ジャンプ力 As Integer, ByVal h_2段ジャンプ防止フラグ As Integer)
        If 着地中 = 1 Or h_2段ジャンプ防止フラグ = 0 Then
            速度_y = h_ジャンプ力
        End If
    End Sub

    Sub 当たり判定(ByVal h_enemy As c_enemy)    '敵の当たり判定
        ' Every response below needs a live enemy whose full box overlaps the hero's full box.
        If h_enemy.生存確認 = c_enemy.生きてる And Form1.範囲接触判定(x, y, 画像(パワーアップ状態, 画像の状態).Width, 画像(パワーアップ状態, 画像の状態).Height, h_enemy.x, h_enemy.y, h_enemy.画像.Width, h_enemy.画像.Height) = 1 Then
            '敵と主人公がぶつかった場合
            If h_enemy.当たったら死ぬか判定 = 1 Then                       '敵に当たったら死ぬなら
                If h_enemy.生存確認 = c_enemy.生きてる And 無敵時間 <= 0 Then             '敵が存在していて無敵時間でない場合
                    ' A powered-up hero is demoted and gets 20 of 無敵時間 instead of dying.
                    If パワーアップ状態 = パワーアップ Then                 'パワーアップ状態の場合
                        パワーアップ状態 = ノーマル                         'ノーマル状態にする
                        無敵時間 = 20
                    Else
                        死亡処理()
                    End If
                End If

                '上手に乗る場合の処理
            ElseIf h_enemy.乗れる判定 > 0 Then
                'キャラクターが上から乗っている場合
                If 速度_y >= 0 And 前の位置y + 画像(パワーアップ状態, 画像の状態).Height <= h_enemy.y Then
                    ' A landing counts only while falling or still, with the previous feet at or
                    ' above the enemy top, and it snaps the feet onto that top.
                    y = h_enemy.y - 画像(パワーアップ状態, 画像の状態).Height
                    ' 乗れる判定 1 acts as solid ground: the speed resets to the gravity step, so the
                    ' hero presses down again on the next frame.
                    If h_enemy.乗れる判定 = 1 Then
                        速度_y = 1.7
                        着地中 = 1
                        ' Riders are carried by the platform's motion, except 放物線 while it is
                        ' still waiting to start.
                        If Not ((h_enemy.動きの種類 = c_enemy.放物線) And (h_enemy.動き出すまでの時間 > 0)) Then
                            x = x + h_enemy.左右移動方向
                            y = y + h_enemy.上下移動方向
                        End If
                    ElseIf h_enemy.乗れる判定 = 2 Then
                        ' Spring: 50 px tall launches the hero and swaps in 第二の姿. Otherwise
                        ' it swaps back to 生きる画像. The two 50 px shifts cancel each other.
                        If h_enemy.画像.Height = 50 Then
                            速度_y = -30
                            h_enemy.画像 = Form1.敵の画像(h_enemy.種類, c_enemy.第二の姿)
                            h_enemy.y = h_enemy.y - 50
                            y = y - 50
                        Else
                            h_enemy.画像 = Form1.敵の画像(h_enemy.種類, c_enemy.生きる画像)
                            h_enemy.y = h_enemy.y + 50
                        End If
                    End If
                ElseIf Form1.範囲接触判定(x, y, 1, 画像(パワーアップ状態, 画像の状態).Height, h_enemy.x + h_enemy.画像.Width - 20, h_enemy.y, 20, h_enemy.画像.Height) = 1 Then
                    'キャラクターが右からぶつかっている場合
                    x = h_enemy.x + h_enemy.画像.Width
                ElseIf Form1.範囲接触判定(x + 画像(パワーアップ状態, 画像の状態).Width - 1, y, 1, 画像(パワーアップ状態, 画像の状態).Height, h_enemy.x, h_enemy.y, 20, h_enemy.画像.Height) = 1 Then
                    'キャラクターが左からぶつかっている場合
                    x = h_enemy.x - 画像(パワーアップ状態, 画像の状態).Width
                ElseIf 速度_y >= 0 Then
                    'キャラクターが下にもぐっている場合
                    y = h_enemy.y - 画像(パワーアップ状態, 画像の状態).Height
                    ' With no side contact and no upward speed, the hero is treated as sunk in
                    ' from above and gets the same landing, carry and spring handling as the
                    ' from-above case.
                    If h_enemy.乗れる判定 = 1 Then
                        速度_y = 1.7
                        着地中 = 1
                        If Not ((h_enemy.動きの種類 = c_enemy.放物線) And (h_enemy.動き出すまでの時間 > 0)) Then
                            x = x + h_enemy.左右移動方向
                            y = y + h_enemy.上下移動方向
                        End If
                    ElseIf h_enemy.乗れる判定 = 2 Then
                        If h_enemy.画像.Height = 50 Then
                            速度_y = -30
                            h_enemy.画像 = Form1.敵の画像(h_enemy.種類, c_enemy.第二の姿)
                            h_enemy.y = h_enemy.y - 50
                            y = y - 50
                        Else
                            h_enemy.画像 = Form1.敵の画像(h_enemy.種類, c_enemy.生きる画像)
                            h_enemy.y = h_enemy.y + 50
                        End If
                    End If
                Else
                    '上にもぐっている場合
                    y = h_enemy.y + h_enemy.画像.Height
                    速度_y = 0
                End If
            End If
            ' These run on any touch after the collision response. The goal's case has no 生存確認 check. Stage
            ' 2 awards 100000 per remaining life, so 3 lives gives 300000.
            Select Case h_enemy.種類
                ' アイテム１ grants the power-up and removes the item.
                Case c_enemy.アイテム１
                    If h_enemy.生存確認 = c_enemy.生きてる Then
                        パワーアップ状態 = パワーアップ
                        h_enemy.消滅処理()
                    End If
                Case c_enemy.じぞう
                    If h_enemy.生存確認 = c_enemy.生きてる Then
                        Form1.スコア += 50000
                        h_enemy.消滅処理()
                    End If
                Case c_enemy.ゴール
                    ' Stage 1 sets mode 3 with a wait of 150, and stage 2 sets mode 5.
                    If Form1.面 = 1 Then
                        Form1.メッセージ.Visible = True
                        Form1.スコア += 500
                        Form1.ゲームモード = 3
                        Form1.待ち時間 = 150
                    ElseIf Form1.面 = 2 Then
                        Form1.メッセージ３.Visible = True
                        Form1.スコア += 100000 * 残機
                        Form1.ゲームモード = 5
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' The hero's bottom 1 px row is tested against the enemy's top 30 px, so only a hit from above
    ''' kills the enemy.
    ''' </summary>
    Sub 踏んだぜ(ByVal h_enemy As c_enemy)          '敵の上から乗った時
        If Form1.ゲームモード = 1 And h_enemy.生存確認 = c_enemy.生きてる _
            And h_enemy.踏んで倒せるか判定 = 1 And Form1.範囲接触判定(x, y + (画像(パワーアップ状態, 画像の状態).Height - 1), 画像(パワーアップ状態, 画像の状態).Width, 1, _
            h_enemy.x, h_enemy.y, h_enemy.画像.Width, 30) = 1 Then      '敵の上から乗った場合
            '踏んで倒せる敵（踏んで倒せる敵に数値を設定する）
            If h_enemy.生存確認 = c_enemy.生きてる Then
                '敵の消滅処理
                h_enemy.死亡処理()

                'ジャンプ処理
                ジャンプ(-21, 0)

                'スコア
                If h_enemy.種類 = c_enemy.ツチノコ Then
                    ' Same score table as c_weapon.当たり判定: 10000 for ツチノコ, 5000 for お姉さま, 100 for
                    ' the rest.
                    Form1.スコア += 10000
                ElseIf h_enemy.種類 = c_enemy.お姉さま Then
                    Form1.スコア += 5000
                Else
                    Form1.スコア += 100
                End If

                y = h_enemy.y - 画像(パワーアップ状態, 画像の状態).Height
            End If
        End If
    End Sub
    '下から突いた時の動き
    Sub 突いたぜ(ByVal h_enemy As c_enemy) '敵を下から突いた時　生存してるかの判定もされます
        ' The hero's top 1 px row is tested against the enemy's bottom 30 px, and only while
        ' rising (速度_y < 0).
        If Form1.ゲームモード = 1 And h_enemy.突いて倒せるか判定 = 1 And Form1.範囲接触判定(x, y, 画像(パワーアップ状態, 画像の状態).Width, 1, _
            h_enemy.x, h_enemy.y + h_enemy.画像.Height - 30, h_enemy.画像.Width, 30) = 1 And 速度_y < 0 Then
            If h_enemy.生存確認 = c_enemy.生きてる Then
                '敵に消滅処理
                h_enemy.消滅処理()

                'スコア
                Form1.スコア += 100
                速度_y = 0
                ' The hero stops and is placed just below the struck enemy.
                y = h_enemy.y + h_enemy.画像.Height
                If h_enemy.動きの種類 = c_enemy.壊すと出てくる Then
                    ' 壊すと出てくる reveals the enemy it names by setting it to 生きてる.
                    Form1.enemy(h_enemy.出てくる敵の番号).生存確認 = c_enemy.生きてる
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Example: 残機 3 becomes 2, so mode 4 with a wait of 50; 残機 1 becomes 0, so mode 2 and メッセージ２
    ''' is shown.
    ''' </summary>
    Sub 死亡処理()
        画像の状態 = 死亡
        残機 = 残機 - 1
        If 残機 > 0 Then
            Form1.ゲームモード = 4
            Form1.待ち時間 = 50
        Else
            Form1.ゲームモード = 2
            Form1.メッセージ２.Visible = True
        End If
    End Sub
End Class
