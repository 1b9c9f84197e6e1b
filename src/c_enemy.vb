'ゲームの敵の情報を保持するクラス
Public Class c_enemy

    '敵の種類
    Public 種類 As Integer
    '------------------------------------------------------------------------------------
    '敵の種類毎の定数
    '------------------------------------------------------------------------------------
    '種類毎に異なる画像を持つので、重複を避ける為、
    '配列「敵の画像」を初期化する時と合わせて変更する事

    Public Const くま As Integer = 0
    ''' <summary>
    ''' Each 種類 value is used as the first index into Form1.敵の画像 and Form1.敵のパラメーター in 初期設定, so a
    ''' new kind needs entries at the same number in both. The values 13 to 15 are not assigned
    ''' here.
    ''' </summary>
    Public Const 地面 As Integer = 1
    Public Const アイテム１ As Integer = 2
    Public Const だんご３兄弟 As Integer = 3
    Public Const ぬこさま As Integer = 4
    Public Const カラス As Integer = 5
    Public Const 蜘蛛 As Integer = 6
    Public Const ゴール As Integer = 7
    Public Const 福岡 As Integer = 8
    Public Const コウモリ As Integer = 9
    Public Const 地面２ As Integer = 10
    Public Const もぐら As Integer = 11
    Public Const 東京 As Integer = 12
    Public Const ツチノコ As Integer = 16
    Public Const ザコクモ As Integer = 17
    Public Const お姉さま As Integer = 18
    Public Const おっさん As Integer = 19
    Public Const びちょんくん As Integer = 20
    Public Const じぞう As Integer = 21

    '敵の移動の定数
    '------------------------------------------------------------------------------------
    '敵毎に異なる移動パターンを持つ
    '------------------------------------------------------------------------------------
    Public 動きの種類 As Integer  '定数を使用
    ''' <summary>
    ''' 動きの種類 selects both the extra data columns read in 初期設定 and the branch taken in 移動. 動かない has
    ''' no Case in either place, so it reads no extra columns and moves only through 重力移動. 壊すと出てくる
    ''' reads one column but reaches Case Else in 移動.
    ''' </summary>
    Public Const 上下左右動作 As Integer = 0    '上下左右に移動する動き
    Public Const 動かない As Integer = 1        '動かない動き
    Public Const サインカーブ As Integer = 2     'サインカーブ
    Public Const 放物線 As Integer = 3          '放物線運動
    Public Const もぐら伯爵 As Integer = 4      'もぐらの動き
    Public Const 壊すと出てくる As Integer = 5
    Public Const ツチノコは近づくと動く As Integer = 6
    Public Const ザコクモの動き As Integer = 7
    '------------------------------------------------------------------------------------

    '敵の属性（定数を使わない）
    '------------------------------------------------------------------------------------
    Public 乗れる判定 As Integer
    ''' <summary>
    ''' These flags are copied from the kind's c_epara row in 初期設定. 落ちて死ぬか判定 is not copied; 重力移動
    ''' reads it from the table on every tick.
    ''' </summary>
    Public 当たったら死ぬか判定 As Integer
    Public 踏んで倒せるか判定 As Integer
    Public 突いて倒せるか判定 As Integer
    Public 弾がすり抜けるか判定 As Integer
    '------------------------------------------------------------------------------------

    Public 加速度_y As Double        'y軸方向の加速度
    ''' <summary>
    ''' 重力移動 adds 加速度_y to this value on every tick. 初期設定 and every top or bottom contact in 接触判定
    ''' reset it to 0.
    ''' </summary>
    Public 速度_y As Double         'y軸方向の速度

    '敵の位置
    '------------------------------------------------------------------------------------
    Public 番号 As Integer
    Public x As Double
    Public y As Double
    Public 画像 As Image
    ''' <summary>
    ''' Holds 生きてる, 死んでる or 消滅. The constants 第二の姿 and 第三の姿 share that number series, but the code
    ''' uses them only as image indexes, never as states.
    ''' </summary>
    Public 生存確認 As Integer
    Public 初期位置_x As Double
    Public 初期位置_y As Double
    Private 画像パス(100) As String
    Private 画像フォルダ As String

    '画像の状態
    Public Const 生きる画像 As Integer = 0
    Public Const 死ぬ画像 As Integer = 1
    Dim 画像の状態 As Integer

    Public Const 生きてる As Integer = 0
    Public Const 死んでる As Integer = 1
    ''' <summary>
    ''' 第二の姿
    ''' </summary>
    Public Const 第二の姿 As Integer = 2
    ''' <summary>
    ''' Like 生きる画像 and 死ぬ画像, these serve as the second index into Form1.敵の画像. They pick alternate
    ''' images for the 放物線 pause, for approach-triggered kinds, and for びちょんくん landing.
    ''' </summary>
    Public Const 第三の姿 As Integer = 3
    Public Const 消滅 As Integer = 4
    ''' <summary>
    ''' Set to 0 by 死亡処理. Each call to 移動 on a dead enemy adds Timer1.Interval to it, so it measures
    ''' milliseconds spent dead; once it passes 1000 the enemy becomes 消滅.
    ''' </summary>
    Public 敵死亡時間 As Integer

    '敵の属性
    '------------------------------------------------------------------------------------
    Public 左右移動方向 As Double
    ''' <summary>
    ''' These limits are offsets from 初期位置, not absolute coordinates. For example, with 初期位置_x 300,
    ''' 左の限界 -50 and 右の限界 50, the enemy bounces between roughly 250 and 350.
    ''' </summary>
    Public 右の限界 As Integer
    Public 左の限界 As Integer

    Public 上下移動方向 As Double
    Public 上の限界 As Integer
    Public 下の限界 As Integer
    '------------------------------------------------------------------------------------

    '放物線
    '------------------------------------------------------------------------------------
    Public 放物線重力 As Double
    ''' <summary>
    ''' When the arc returns to its start height, 移動 copies 止まる時間 into 動き出すまでの時間. The copy then
    ''' counts down by one per tick while the enemy waits.
    ''' </summary>
    Public 止まる時間 As Integer
    Public 動き出すまでの時間 As Integer
    '------------------------------------------------------------------------------------

    'もぐら伯爵
    Public 動き出す距離 As Integer
    ''' <summary>
    ''' 高さの限界 is how far above 初期位置_y the もぐら伯爵 movement may rise while following the player. A
    ''' smaller y is higher on screen.
    ''' </summary>
    Public 高さの限界 As Integer
    '------------------------------------------------------------------------------------

    '壊すと出てくる
    '------------------------------------------------------------------------------------
    Public 出てくる敵の番号 As Integer
    '------------------------------------------------------------------------------------

    '近づくと動く
    '------------------------------------------------------------------------------------
    Public 近づいたら動く速度 As Integer
    ''' <summary>
    ''' 近づいたら動く速度 is the x speed for ツチノコは近づくと動く and the y speed for ザコクモの動き. 近づいたら動く速度Y is read
    ''' only for the ツチノコ movement.
    ''' </summary>
    Public 近づいたら動く速度Y As Integer
    ''' <summary>
    ''' Number of 弾発射 calls between ザコクモ volleys. It is used as the modulus of 弾発射時刻.
    ''' </summary>
    Public 弾発射間隔 As Integer
    '------------------------------------------------------------------------------------

    'サインカーブ
    '------------------------------------------------------------------------------------
    Public 振れ幅 As Integer
    Public 角度 As Double
    ''' <summary>
    ''' 角度 is in radians, as Math.Sin takes it. 重力移動 advances it by 角速度 on every living tick.
    ''' </summary>
    Public 角速度 As Double
    '-------------------------------------------------------------------------------

    '耐久力
    Public 耐久力 As Integer


    '接触判定ありか判定
    Public 接触判定あり As Integer
    ''' <summary>
    ''' 接触判定あり decides whether other objects collide against this one. 自分が接触判定するか decides whether
    ''' this object tests itself against others. 0 disables either one.
    ''' </summary>
    Public 自分が接触判定するか As Integer

    ''' <summary>
    ''' Return codes of 接触判定. 移動 checks them to decide whether a 上下左右動作 enemy turns around.
    ''' </summary>
    Public Const 接触なし As Integer = 0
    Public Const 左右接触 As Integer = 1
    Public Const 下接触 As Integer = 2
    Public Const 上接触 As Integer = 3


    ''' <summary>
    ''' Every call passes the same h_位置, so the columns are consumed in order. The fixed columns are
    ''' x, y, 種類, 動きの種類, 加速度_y, 接触判定あり and 自分が接触判定するか; after them come only the columns for the
    ''' chosen 動きの種類.
    ''' </summary>
    Public Sub 初期設定(ByVal h_番号 As Integer, ByVal 行のデータ As String)
        Dim h_位置 As Integer = 1


        'カラムの種類によって読み込むデータの種類を変える
        'Form1.文字抽出で読み込む数は、1が最初。
        x = Form1.文字抽出(行のデータ, h_位置)
        y = Form1.文字抽出(行のデータ, h_位置)
        種類 = Form1.文字抽出(行のデータ, h_位置)
        動きの種類 = Form1.文字抽出(行のデータ, h_位置)

        加速度_y = Form1.文字抽出(行のデータ, h_位置)
        接触判定あり = Form1.文字抽出(行のデータ, h_位置)
        自分が接触判定するか = Form1.文字抽出(行のデータ, h_位置)

        速度_y = 0

        ' A negative 種類 makes the enemy start 消滅, so it is neither drawn nor moved. The formula
        ' -種類-1 recovers the kind: for example, -1 gives 0 and -4 gives 3, so kind k is written as
        ' -(k+1).
        If 種類 >= 0 Then
            生存確認 = 生きてる
        Else
            生存確認 = 消滅
            種類 = -種類 - 1
        End If

        画像 = Form1.敵の画像(種類, 生きる画像)
        初期位置_x = x
        初期位置_y = y
        番号 = h_番号

        左右移動方向 = 0
        上下移動方向 = 0

        弾発射時刻 = 0
        動き出すまでの時間 = 0

        ' Both timers are reset just before this so firing and pausing start from zero. Movement
        ' kinds without a Case read no further columns.
        Select Case 動きの種類
            Case 上下左右動作
                左右移動方向 = Form1.文字抽出(行のデータ, h_位置)
                左の限界 = Form1.文字抽出(行のデータ, h_位置)
                右の限界 = Form1.文字抽出(行のデータ, h_位置)

                上下移動方向 = Form1.文字抽出(行のデータ, h_位置)
                上の限界 = Form1.文字抽出(行のデータ, h_位置)
                下の限界 = Form1.文字抽出(行のデータ, h_位置)
            ' Only the horizontal bounce is configured here. 上下移動方向 stays 0 because 重力移動 sets y
            ' directly from the sine.
            Case サインカーブ
                左右移動方向 = Form1.文字抽出(行のデータ, h_位置)
                左の限界 = Form1.文字抽出(行のデータ, h_位置)
                右の限界 = Form1.文字抽出(行のデータ, h_位置)
                振れ幅 = Form1.文字抽出(行のデータ, h_位置)
                角速度 = Form1.文字抽出(行のデータ, h_位置)
                角度 = 0
            ' The initial x and y speeds form the launch velocity. 放物線重力 is added to the y speed
            ' on each moving tick.
            Case 放物線
                左右移動方向 = Form1.文字抽出(行のデータ, h_位置)
                上下移動方向 = Form1.文字抽出(行のデータ, h_位置)
                放物線重力 = Form1.文字抽出(行のデータ, h_位置)
                止まる時間 = Form1.文字抽出(行のデータ, h_位置)
            Case もぐら伯爵
                動き出す距離 = Form1.文字抽出(行のデータ, h_位置)
                高さの限界 = Form1.文字抽出(行のデータ, h_位置)
            Case 壊すと出てくる
                出てくる敵の番号 = Form1.文字抽出(行のデータ, h_位置)
            Case ツチノコは近づくと動く
                動き出す距離 = Form1.文字抽出(行のデータ, h_位置)
                近づいたら動く速度 = Form1.文字抽出(行のデータ, h_位置)
                近づいたら動く速度Y = Form1.文字抽出(行のデータ, h_位置)
                左右移動方向 = 0
                上下移動方向 = 0
            Case ザコクモの動き
                動き出す距離 = Form1.文字抽出(行のデータ, h_位置)
                近づいたら動く速度 = Form1.文字抽出(行のデータ, h_位置)
                下の限界 = Form1.文字抽出(行のデータ, h_位置)
                弾発射間隔 = Form1.文字抽出(行のデータ, h_位置)
                上下移動方向 = 0
        End Select


        耐久力 = Form1.敵のパラメーター(種類).耐久力

        乗れる判定 = Form1.敵のパラメーター(種類).乗れる判定
        当たったら死ぬか判定 = Form1.敵のパラメーター(種類).当たったら死ぬか判定
        踏んで倒せるか判定 = Form1.敵のパラメーター(種類).踏んで倒せるか判定
        突いて倒せるか判定 = Form1.敵のパラメーター(種類).突いて倒せるか判定
        弾がすり抜けるか判定 = Form1.敵のパラメーター(種類).弾がすり抜けるか判定

    End Sub




    ''' <summary>
    ''' Drawing subtracts the scroll position to get screen coordinates. A dead enemy keeps being
    ''' drawn with its 死ぬ画像 until it turns 消滅.
    ''' </summary>
    Public Sub 画面表示(ByVal g As Graphics)
        If 生存確認 <> 消滅 Then
            g.DrawImage(画像, CInt(x - Form1.スクロール位置x), CInt(y - Form1.スクロール位置y), 画像.Width, 画像.Height)

        End If
    End Sub

    ''' <summary>
    ''' Position is updated with the old speed before the speed gains 加速度_y. Dead and 消滅 enemies do
    ''' not fall.
    ''' </summary>
    Public Sub 重力移動()
        If 生存確認 = 生きてる Then
            y = y + 速度_y
            速度_y = 速度_y + 加速度_y

            If 動きの種類 = サインカーブ Then
                ' This replaces y absolutely, so gravity never changes a サインカーブ enemy's position.
                ' For example, with 振れ幅 40 and 角度 π/2, y = 初期位置_y + 40.
                y = 初期位置_y + 振れ幅 * Math.Sin(角度)
                角度 = 角度 + 角速度
            End If

            'もしy座標が画面の一番下に行ったら敵を死なせる
            If y + 画像.Height > 600 And Form1.敵のパラメーター(種類).落ちて死ぬか判定 = 1 Then
                死亡処理()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Tick counter advanced once per 弾発射 call, only for 蜘蛛 and for ザコクモ at its lowest point.
    ''' Firing happens whenever it is a multiple of the interval.
    ''' </summary>
    Public 弾発射時刻 As Integer

    ''' <summary>
    ''' Starts the timed dead phase that 移動 ends after 1000 ms.
    ''' </summary>
    Public Sub 死亡処理()
        '画像を壊れた物に変える、敵の状態を生きてる状態から死んでいる状態に変える
        画像 = Form1.敵の画像(種類, 死ぬ画像)
        生存確認 = 死んでる
        敵死亡時間 = 0
    End Sub

    ''' <summary>
    ''' Goes straight to 消滅, skipping the timed dead phase, so the enemy vanishes at once.
    ''' </summary>
    Public Sub 消滅処理()
        画像 = Form1.敵の画像(種類, 死ぬ画像)
        生存確認 = 消滅
    End Sub

    '接触判定無し				0
    '左右接触					1
    '下接触					2
    '上接触				3


    Public Function 接触判定() As Integer
        ' A dead enemy pushes nothing, and an enemy with self-checking off never gets pushed.
        If (生存確認 = 死んでる) Or (自分が接触判定するか = 0) Then Return 接触なし

        Dim i As Integer
        Dim 接触した As c_enemy

        ' The list is treated as indexed from 1, and an enemy skips itself by comparing i with 番号.
        ' That only works if 番号 equals the enemy's own index.
        For i = 1 To Form1.物体の合計
            接触した = Form1.enemy(i)
            If (i <> 番号) Then
                If 接触した.接触判定あり = 0 Or 接触した.生存確認 = 消滅 Then
                    Continue For
                End If
                ' 範囲接触判定 returns 1 for overlapping boxes. After a full overlap, a 1-pixel strip at
                ' this enemy's left edge is tested against the other's rightmost 20 pixels; on a
                ' hit the enemy is pushed out to the right. The side tests run before the vertical
                ' ones, so a side hit wins.
                If (Form1.範囲接触判定(x, y, 画像.Width, 画像.Height, 接触した.x, 接触した.y, 接触した.画像.Width, _
                                       接触した.画像.Height) = 1) Then
                    '左右判定
                    If (Form1.範囲接触判定(x, y, 1, 画像.Height - 2, 接触した.x + 接触した.画像.Width - 20, _
                                           接触した.y, 20, 接触した.画像.Height) = 1) Then

                        x = 接触した.x + 接触した.画像.Width
                        Return 左右接触
                    End If

                    ' This is the mirror test: the strip at this enemy's right edge against the
                    ' other's leftmost 20 pixels. On a hit the enemy is moved so its right edge
                    ' touches the other's left edge.
                    If (Form1.範囲接触判定(x + 画像.Width - 1, y, 1, 画像.Height - 2, 接触した.x, 接触した.y, 20, _
                                           接触した.画像.Height) = 1) Then

                        x = 接触した.x - 画像.Width
                        Return 左右接触
                    End If

                    '上下判定
                    If (速度_y >= 0) Then
                        y = 接触した.y - 画像.Height
                        速度_y = 0
                        ' The image swap keeps the bottom edge on the surface. For example, if the
                        ' current height is 60 and the 第三の姿 height is 40, y grows by 20.
                        If (種類 = びちょんくん) Then
                            y = y + (画像.Height - Form1.敵の画像(種類, 第三の姿).Height)
                            画像 = Form1.敵の画像(種類, 第三の姿)
                        End If

                        Return 下接触
                    Else
                        y = 接触した.y + 接触した.画像.Height
                        速度_y = 0
                        Return 上接触
                    End If

                End If
            End If
        Next

        Return 接触なし
    End Function

    '繰り返し処理の中で、タイマの周期に１度だけ行われます。
    Public Sub 移動(ByVal イェア As c_iea)
        ' Runs the per-kind movement, or the death timer for non-living enemies. Every path then
        ' calls 重力移動 and then 接触判定, so contact corrects whatever gravity moved.
        If (生存確認 = 生きてる) Then
            Select Case 動きの種類
                Case 上下左右動作, サインカーブ
                    ' Abs sets a direction instead of toggling it. An enemy still beyond a limit
                    ' on the next tick therefore cannot flip back outward.
                    If x - 初期位置_x > 右の限界 Then
                        左右移動方向 = -System.Math.Abs(左右移動方向)
                    End If
                    If x - 初期位置_x < 左の限界 Then
                        左右移動方向 = System.Math.Abs(左右移動方向)
                    End If
                    x = x + 左右移動方向

                    If y - 初期位置_y > 下の限界 Then
                        上下移動方向 = -System.Math.Abs(上下移動方向)
                    End If
                    If y - 初期位置_y < 上の限界 Then
                        上下移動方向 = System.Math.Abs(上下移動方向)
                    End If
                    y = y + 上下移動方向

                Case 放物線
                    ' Example: start y 100, y speed -3, gravity 1. y goes 97, 95, 94, 94, 95, 97,
                    ' 100. Because y then equals 初期位置_y exactly, both speeds are negated: the x
                    ' direction mirrors and the y speed becomes -3 again, ready for the next arc
                    ' after the pause.
                    If 動き出すまでの時間 = 0 Then
                        x = x + 左右移動方向
                        y = y + 上下移動方向

                        If y = 初期位置_y Then
                            左右移動方向 = -左右移動方向
                            上下移動方向 = -上下移動方向
                            動き出すまでの時間 = 止まる時間
                        Else
                            上下移動方向 = 上下移動方向 + 放物線重力
                        End If

                        画像 = Form1.敵の画像(種類, 生きる画像)
                    Else
                        動き出すまでの時間 -= 1
                        画像 = Form1.敵の画像(種類, 第二の姿)
                    End If


                Case もぐら伯爵
                    ' The trigger fires when the player's box overlaps this enemy's box widened by
                    ' 動き出す距離 on each side. The player's width comes from its current image. The
                    ' mole then copies the player's y, but it may rise no higher than the limit.
                    If (イェア.x + イェア.画像(イェア.パワーアップ状態, イェア.画像の状態).Width > x - 動き出す距離 And イェア.x < x + _
                        画像.Width + 動き出す距離) Then
                        y = イェア.y

                        If y < 初期位置_y - 高さの限界 Then
                            y = 初期位置_y - 高さの限界
                        End If
                    Else
                        y = 初期位置_y
                    End If
                Case ツチノコは近づくと動く
                    ' The speeds are never reset, so once triggered the enemy keeps moving after the
                    ' player leaves.
                    If (イェア.x + イェア.画像(イェア.パワーアップ状態, イェア.画像の状態).Width > x - 動き出す距離 And イェア.x < x + _
                        画像.Width + 動き出す距離) Then
                        左右移動方向 = 近づいたら動く速度
                        上下移動方向 = 近づいたら動く速度Y

                        ' Once the swap happens, 画像 is already the 第二の姿 image, so later ticks
                        ' shift y by 0. The first swap raises y by the height gain so the bottom
                        ' edge stays put.
                        If (種類 = お姉さま) Or (種類 = びちょんくん) Then
                            y = y - (Form1.敵の画像(種類, 第二の姿).Height - 画像.Height)
                            画像 = Form1.敵の画像(種類, 第二の姿)
                        End If
                    End If
                    x = x + 左右移動方向
                    y = y + 上下移動方向

                Case ザコクモの動き
                    ' Here 下の限界 is an absolute y, unlike the offset limits used by 上下左右動作. Once
                    ' triggered, the downward speed is kept.
                    If (イェア.x + イェア.画像(イェア.パワーアップ状態, イェア.画像の状態).Width > x - 動き出す距離 And イェア.x < x + _
                        画像.Width + 動き出す距離) Then
                        上下移動方向 = 近づいたら動く速度

                    End If
                    y = y + 上下移動方向
                    ' The clamp lets y land exactly on 下の限界, which is the only position where 弾発射
                    ' fires for ザコクモ.
                    If y > 下の限界 Then y = 下の限界

                Case Else
            End Select
        Else
            敵死亡時間 += Form1.Timer1.Interval
            ' With a 20 ms interval, for example, this is passed after 51 dead ticks.
            If 敵死亡時間 > 1000 Then
                生存確認 = 消滅
            End If

        End If

        重力移動()
        ' Only a living 上下左右動作 enemy reacts to contact, by turning around on a side hit. Other
        ' codes and movement kinds keep the position correction alone.
        Select Case 接触判定()

            Case 左右接触
                Select Case 動きの種類

                    Case 上下左右動作
                        If 生存確認 = 生きてる Then
                            左右移動方向 = -左右移動方向
                        End If
                End Select
            Case 下接触

        End Select


    End Sub



    Public Sub 弾発射()
        ' Firing happens only while the enemy's x and y lie strictly inside the 800 by 600 area
        ' that starts at the scroll position.
        If (生存確認 = 生きてる And Form1.スクロール位置x < x And x < Form1.スクロール位置x + 800 And Form1.スクロール位置y < y _
            And y < Form1.スクロール位置y + 600) Then
            ' 敵の弾の残弾確認 returns 0 when no bullet slot is free. Each shot then skips, but the tick
            ' counter still advances.
            Dim 弾の番号
            Dim x軸の速さ, y軸の速さ As Double

            Select Case 種類
                Case 蜘蛛
                    ' Fired from the middle of the left edge, this is a fast shot to the left
                    ' every 50 ticks. Every 100 ticks a diagonal down-left shot follows, with
                    ' speed 5 split evenly into about 3.54 per axis. At ticks 0, 100, 200 and so
                    ' on, both shots fire.
                    If 弾発射時刻 Mod 50 = 0 Then
                        弾の番号 = Form1.敵の弾の残弾確認()
                        If 弾の番号 <> 0 Then
                            x軸の速さ = -20
                            y軸の速さ = 0

                            Form1.e_weapon(弾の番号).初期設定(x, y + 画像.Height / 2, c_weapon.弾の種類_銃, c_weapon.弾の動きの種類_直進, x軸の速さ, y軸の速さ)
                        End If
                    End If

                    If 弾発射時刻 Mod 100 = 0 Then

                        弾の番号 = Form1.敵の弾の残弾確認()
                        If 弾の番号 <> 0 Then
                            x軸の速さ = -5 / Math.Sqrt(2)
                            y軸の速さ = 5 / Math.Sqrt(2)

                            Form1.e_weapon(弾の番号).初期設定(x, y + 画像.Height / 2, c_weapon.弾の種類_銃, c_weapon.弾の動きの種類_直進, x軸の速さ, y軸の速さ)
                        End If
                    End If
                    弾発射時刻 += 1


                Case ザコクモ
                    ' The counter does not advance until the spider reaches 下の限界. Since it starts
                    ' at 0, the first volley fires on the tick of arrival.
                    If y <> 下の限界 Then
                        Exit Sub
                    End If
                    Dim 発射位置x, 発射位置y
                    発射位置x = x + 画像.Width / 2
                    発射位置y = y + 画像.Height
                    ' Each volley fires three shots from the bottom centre: down-left, down-right
                    ' and straight down, with each speed component 10.
                    If 弾発射時刻 Mod 弾発射間隔 = 0 Then
                        弾の番号 = Form1.敵の弾の残弾確認()
                        If 弾の番号 <> 0 Then
                            x軸の速さ = -10
                            y軸の速さ = 10

                            Form1.e_weapon(弾の番号).初期設定(発射位置x, 発射位置y, c_weapon.弾の種類_銃, c_weapon.弾の動きの種類_直進, x軸の速さ, y軸の速さ)
                        End If


                        弾の番号 = Form1.敵の弾の残弾確認()
                        If 弾の番号 <> 0 Then
                            x軸の速さ = 10
                            y軸の速さ = 10

                            Form1.e_weapon(弾の番号).初期設定(発射位置x, 発射位置y, c_weapon.弾の種類_銃, c_weapon.弾の動きの種類_直進, x軸の速さ, y軸の速さ)
                        End If

                        弾の番号 = Form1.敵の弾の残弾確認()
                        If 弾の番号 <> 0 Then
                            x軸の速さ = 0
                            y軸の速さ = 10

                            Form1.e_weapon(弾の番号).初期設定(発射位置x, 発射位置y, c_weapon.弾の種類_銃, c_weapon.弾の動きの種類_直進, x軸の速さ, y軸の速さ)
                        End If
                    End If
                    弾発射時刻 += 1
            End Select
        End If
    End Sub


End Class

'敵の種類毎のパラメーター
Public Class c_epara
    ''' <summary>
    ''' One row per enemy kind, indexed by 種類 in Form1.敵のパラメーター. 初期設定 copies the flags and 耐久力. 重力移動
    ''' reads 落ちて死ぬか判定 directly, and 名前 is not read here.
    ''' </summary>
    Public 名前 As String
    Public 耐久力 As Integer
    Public 乗れる判定 As Integer
    Public 当たったら死ぬか判定 As Integer
    Public 踏んで倒せるか判定 As Integer
    Public 弾がすり抜けるか判定 As Integer
    Public 落ちて死ぬか判定 As Integer
    Public 突いて倒せるか判定 As Integer
End Class
