''' <summary>
''' Represents one projectile whose 発射確認 flag gates all behaviour, since 未発射 sets it to 0 and only
''' 初期設定 sets it back to 1. 初期設定 places the bullet, sets its velocity and takes its image from
''' Form1.弾の画像. 移動 advances straight-moving bullets and deactivates any that leave the 800 by 600
''' view. 当たり判定 damages enemies by 耐久力, and イェア当たり判定 applies the same demote-or-die rule to
''' Form1.イェア that enemy contact uses.
''' </summary>
Public Class c_weapon
    Public x As Double
    Public y As Double
    Public 画像 As Image
    Public 種類 As Integer
    Public 動きの種類 As Integer
    Public 速度_x As Double
    Public 速度_y As Double
    Public 加速度_x As Double
    Public 加速度_y As Double
    Public 発射確認 As Integer

    Public Const 弾の種類_銃 As Integer = 0    'Public Const　：定数をきめる  
    '--------------------------------------------------
    'Const = 定数　日本語で宣言した数字に固定。
    '--------------------------------------------------
    Public Const 弾の動きの種類_直進 As Integer = 0

    ''' <summary>
    ''' The accelerations are set to 0 here and 移動 never reads them.
    ''' </summary>
    Sub 初期設定(ByVal h_x As Double, ByVal h_y As Double, ByVal h_種類 As Integer, ByVal h_動きの種類 As Integer, ByVal h_速度x As Double, ByVal h_速度y As Double)
        x = h_x
        y = h_y
        種類 = h_種類
        動きの種類 = h_動きの種類
        速度_x = h_速度x
        速度_y = h_速度y
        加速度_x = 0
        加速度_y = 0
        発射確認 = 1
        画像 = Form1.弾の画像(種類, 0)
    End Sub

    Sub 未発射()
        発射確認 = 0
    End Sub

    Sub 移動()
        If 発射確認 = 1 Then                '弾の動きの種類ごとにSelect Case を使う
            Select Case 動きの種類
                Case 弾の動きの種類_直進
                    x = x + 速度_x
                    y = y + 速度_y
            End Select
            ' Example: with scroll x 100, a bullet at x 901 is past 900 and is deactivated, and
            ' only its top-left point is tested.
            If x > 800 + Form1.スクロール位置x Or x < Form1.スクロール位置x Or y > 600 + Form1.スクロール位置y Or y < Form1.スクロール位置y Then
                '弾が画面からでたら消える処理
                未発射()
            End If
        End If
    End Sub

    Sub 画面表示(ByVal g As Graphics)
        If 発射確認 = 1 Then
            g.DrawImage(画像, CInt(x - Form1.スクロール位置x), CInt(y - Form1.スクロール位置y), _
                        画像.Width, 画像.Height)
        End If
    End Sub

    ''' <summary>
    ''' Example: with 耐久力 2, the first hit leaves 1 and consumes the bullet, and the second kills
    ''' the enemy and scores.
    ''' </summary>
    Sub 当たり判定(ByVal h_enemy As c_enemy)
        If 発射確認 = 1 And h_enemy.生存確認 = c_enemy.生きてる Then
            If Form1.範囲接触判定(x, y, 画像.Width, 画像.Height, h_enemy.x, h_enemy.y, h_enemy.画像.Width, h_enemy.画像.Height) = 1 Then
                '敵に弾が当たった場合
                If h_enemy.耐久力 > 0 Then
                    h_enemy.耐久力 = h_enemy.耐久力 - 1
                    If h_enemy.耐久力 = 0 Then
                        h_enemy.死亡処理()
                        If h_enemy.種類 = c_enemy.ツチノコ Then
                            Form1.スコア += 10000
                        ElseIf h_enemy.種類 = c_enemy.お姉さま Then
                            Form1.スコア += 5000
                        Else
                            Form1.スコア += 100
                        End If
                    End If
                    未発射()
                ElseIf h_enemy.弾がすり抜けるか判定 = 0 Then
                    未発射()
                End If
            End If
        End If
    End Sub

    Sub イェア当たり判定()
        ' Bullets skip a hero whose image state is already 死亡.
        If 発射確認 = 1 And Form1.イェア.画像の状態 <> c_iea.死亡 Then
            '弾とイェアがぶつかった場合
            If Form1.範囲接触判定(x, y, 画像.Width, 画像.Height, Form1.イェア.x, Form1.イェア.y, Form1.イェア.画像(Form1.イェア.パワーアップ状態, Form1.イェア.画像の状態).Width, Form1.イェア.画像(Form1.イェア.パワーアップ状態, Form1.イェア.画像の状態).Height) = 1 Then
                ' A powered-up hero drops to ノーマル with 20 of 無敵時間, otherwise 死亡処理 costs a life,
                ' and either way the bullet is consumed.
                If Form1.イェア.パワーアップ状態 = c_iea.パワーアップ Then
                    Form1.イェア.パワーアップ状態 = c_iea.ノーマル
                    Form1.イェア.無敵時間 = 20
                Else
                    Form1.イェア.死亡処理()
                End If
                未発射()
            End If
        End If
    End Sub
End Class
