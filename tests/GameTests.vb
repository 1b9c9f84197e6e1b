''' <summary>
''' The jobs of the game, played through Form1's own start (Show, then Load) and its frame (Timer1.Tick).
''' Every test starts a new game on stage 1 from the shipped data.
''' </summary>
Public Class GameTests
    Implements IDisposable

    ''' <summary>
    ''' Show raises Load on the default instance, which builds stage 1 and starts the timer, so each
    ''' test begins a fresh game.
    ''' </summary>
    Sub New()
        Form1.Show()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' Clearing the default instance disposes the form, so the next test's Show creates a new
        ' one.
        My.Forms.Form1 = Nothing
    End Sub

    ''' <summary>
    ''' Calls the tick handler directly, so frames advance at the test's pace, not the timer's.
    ''' </summary>
    Sub フレーム(ByVal 回数 As Integer)
        For i As Integer = 1 To 回数
            Form1.Timer1_Tick(Form1.Timer1, EventArgs.Empty)
        Next
    End Sub

    ''' <summary>
    ''' Only KeyDown is sent, so Left, Right and Space stay held for the rest of the test, while Z
    ''' fires once per call.
    ''' </summary>
    Sub キー(ByVal キー As Keys)
        Form1.Form1_KeyDown(Form1, New KeyEventArgs(キー))
    End Sub

    ''' <summary>
    ''' Moves the player without any collision check and sets only its vertical speed.
    ''' </summary>
    Sub イェアを置く(ByVal x As Double, ByVal y As Double, Optional ByVal 速度_y As Double = 0)
        Form1.イェア.x = x
        Form1.イェア.y = y
        Form1.イェア.速度_y = 速度_y
    End Sub

    <Fact>
    Sub 開始で一面の物体とイェアが揃う()
        ' Stage 1's file has 21 lines, and each object's 番号 must equal its index.
        Assert.Equal(21, Form1.物体の合計)
        For k As Integer = 1 To Form1.物体の合計
            Assert.Equal(k, Form1.enemy(k).番号)
        Next
        ' Object 12 is a bear from a 上下左右動作 line with start x 500, step -2 and right limit 150.
        Dim くま As c_enemy = Form1.enemy(12)
        Assert.Equal(c_enemy.くま, くま.種類)
        Assert.Equal(500.0, くま.x)
        Assert.Equal(-2.0, くま.左右移動方向)
        Assert.Equal(150, くま.右の限界)
        Assert.Equal(1, くま.耐久力)
        Assert.Equal(1, くま.踏んで倒せるか判定)
        Assert.Same(Form1.敵の画像(c_enemy.くま, c_enemy.生きる画像), くま.画像)
        '負の種類は消えた状態で始まる
        Assert.Equal(c_enemy.アイテム１, Form1.enemy(10).種類)
        ' Object 10 is the item that stays hidden until object 9, which names it, is broken.
        Assert.Equal(c_enemy.消滅, Form1.enemy(10).生存確認)
        Assert.Equal(10, Form1.enemy(9).出てくる敵の番号)
        Assert.Equal(1, Form1.ゲームモード)
        Assert.Equal(3, Form1.イェア.残機)
        Assert.Equal(100.0, Form1.イェア.x)
    End Sub

    <Fact>
    Sub 左右に動き着地したときだけ跳び画面が付いてくる()
        フレーム(40)
        Assert.Equal(1, Form1.イェア.着地中)
        Assert.Equal(440.0, Form1.イェア.y)
        キー(Keys.Right)
        フレーム(20)
        ' Right stays held for 20 frames of 8 pixels, giving 100 + 160 = 260, which is not yet far
        ' enough to scroll.
        Assert.Equal(100.0 + 20 * Form1.横移動距離, Form1.イェア.x)
        Assert.Equal(0, Form1.スクロール位置x)
        イェアを置く(1000, 440)
        フレーム(2)
        ' Right is still held, so two frames move the player from 1000 to 1016, and the view
        ' follows to keep it at the right scroll limit.
        Assert.Equal(1016 - c_iea.スクロール限界位置右, Form1.スクロール位置x)
        キー(Keys.Space)
        フレーム(1)
        ' Space is held, so the jump fires on the first frame after landing.
        Assert.True(Form1.イェア.速度_y < 0)
        Dim 速度 As Double = Form1.イェア.速度_y
        フレーム(1)
        '空中では跳ばない
        Assert.Equal(速度 + Form1.イェア.加速度_y, Form1.イェア.速度_y)
    End Sub

    <Fact>
    Sub 敵は動きの種類どおりに動き地面に立つ()
        Dim くま As c_enemy = Form1.enemy(12), カラス As c_enemy = Form1.enemy(13), だんご As c_enemy = Form1.enemy(17)
        フレーム(15)
        ' The bear steps -2 for 15 frames, giving 500 - 30 = 470, and it stands on the ground at
        ' 450.
        Assert.Equal(470.0, くま.x)
        Assert.Equal(450.0, くま.y)
        Assert.Equal(970.0, カラス.x)
        ' The sine y uses the angle before the step, so frame 15 uses 14 steps of 0.1, which is
        ' 1.4.
        Assert.Equal(330 + 50 * Math.Sin(1.4), カラス.y, 6)
        '放物線は13フレームで元の高さに戻り、向きを変えて止まる
        Assert.Equal(440.0, だんご.y)
        Assert.Equal(2226.0, だんご.x)
        ' Two frames into its stop, the dumpling shows its resting image.
        Assert.Same(Form1.敵の画像(c_enemy.だんご３兄弟, c_enemy.第二の姿), だんご.画像)
        '消えた地面はもう支えない
        Form1.enemy(2).消滅処理()
        フレーム(1)
        ' Object 2 is the ground under the bear, so once it vanishes the bear falls past 450 in
        ' one frame.
        Assert.True(くま.y > 450)
    End Sub

    <Fact>
    Sub 踏むと倒れて点が入り壊れた画像のあと消える()
        Dim くま As c_enemy = Form1.enemy(12)
        イェアを置く(くま.x, くま.y - 58)
        フレーム(1)
        ' Dropping the player 58 pixels above the bear counts as a stomp: the bear dies, 100
        ' points are added, the player bounces up and no life is lost.
        Assert.Equal(c_enemy.死んでる, くま.生存確認)
        Assert.Same(Form1.敵の画像(c_enemy.くま, c_enemy.死ぬ画像), くま.画像)
        Assert.Equal(100, Form1.スコア)
        Assert.True(Form1.イェア.速度_y < 0)
        Assert.Equal(3, Form1.イェア.残機)
        フレーム(1000 \ Form1.Timer1.Interval + 1)
        ' Running 1000 \ Interval + 1 frames pushes 敵死亡時間 past 1000 ms. With an Interval of 20
        ' that is 51 frames and 1020 ms.
        Assert.Equal(c_enemy.消滅, くま.生存確認)
    End Sub

    <Fact>
    Sub 下から突くと隠れた物が出てきて取るとパワーアップ()
        イェアを置く(700, 365, -10)
        フレーム(1)
        ' Rising at -10 under block 9 breaks it and releases item 10.
        Assert.Equal(c_enemy.消滅, Form1.enemy(9).生存確認)
        Assert.Equal(c_enemy.生きてる, Form1.enemy(10).生存確認)
        Assert.Equal(100, Form1.スコア)
        イェアを置く(705, 330)
        フレーム(1)
        ' Touching the released item powers the player up and removes the item.
        Assert.Equal(c_iea.パワーアップ, Form1.イェア.パワーアップ状態)
        Assert.Equal(c_enemy.消滅, Form1.enemy(10).生存確認)
    End Sub

    <Fact>
    Sub 敵に触るとパワーアップを失い次は一機減りじぞうは点になる()
        Dim くま As c_enemy = Form1.enemy(12)
        Form1.イェア.パワーアップ状態 = c_iea.パワーアップ
        イェアを置く(くま.x, 440)
        フレーム(1)
        ' A touch while powered up only takes the power away and leaves 19 frames of
        ' invincibility.
        Assert.Equal(c_iea.ノーマル, Form1.イェア.パワーアップ状態)
        Assert.Equal(19, Form1.イェア.無敵時間)
        Assert.Equal(3, Form1.イェア.残機)
        フレーム(19)
        Assert.Equal(0, Form1.イェア.無敵時間)
        '二匹に同時に触っても減るのは一機
        Form1.enemy(16).x = くま.x
        イェアを置く(くま.x, 440)
        フレーム(1)
        ' With the invincibility gone, a touch costs a life and starts mode 4.
        Assert.Equal(2, Form1.イェア.残機)
        Assert.Equal(4, Form1.ゲームモード)

        フレーム(50)
        イェアを置く(Form1.enemy(19).x, Form1.enemy(19).y)
        フレーム(1)
        ' Fifty frames later the stage has restarted, and touching object 19 gives 50000 points
        ' and removes it.
        Assert.Equal(50000, Form1.スコア)
        Assert.Equal(c_enemy.消滅, Form1.enemy(19).生存確認)
    End Sub

    <Fact>
    Sub 床は乗ったイェアを運びばねは跳ね上げる()
        Dim 床 As c_enemy = Form1.enemy(15)
        イェアを置く(1650, 床.y - 60)
        フレーム(10)
        Assert.Equal(1, Form1.イェア.着地中)
        ' The player stands on the moving floor (object 15) and is carried sideways past 1660.
        Assert.Equal(床.y - 60 + 床.上下移動方向, Form1.イェア.y)
        Assert.True(Form1.イェア.x > 1660)

        Dim ばね As c_enemy = Form1.enemy(18)
        イェアを置く(ばね.x, ばね.y - 62, 3)
        フレーム(1)
        ' Landing on the spring (object 18) at speed 3 throws the player up faster than 20. The
        ' spring switches to a 100-pixel image with its y adjusted to 400.
        Assert.True(Form1.イェア.速度_y < -20)
        Assert.Equal(100, ばね.画像.Height)
        Assert.Equal(400.0, ばね.y)
    End Sub

    <Fact>
    Sub 弾は耐久力を削って倒しゴールはすり抜ける()
        Dim ねこ As c_enemy = Form1.enemy(20)
        イェアを置く(2655, 440)
        フレーム(1)
        キー(Keys.Z)
        フレーム(15)
        ' The first shot leaves object 20 with durability 1 and no score, and the shot's slot is
        ' free again after 15 frames.
        Assert.Equal(1, ねこ.耐久力)
        Assert.Equal(0, Form1.スコア)
        Assert.Equal(0, Form1.weapon(1).発射確認)
        キー(Keys.Z)
        フレーム(15)
        ' The second shot kills it for 100 points.
        Assert.Equal(c_enemy.死んでる, ねこ.生存確認)
        Assert.Equal(100, Form1.スコア)

        'ゴールは弾を通す
        イェアを置く(3300, 440)
        フレーム(1)
        キー(Keys.Z)
        フレーム(5)
        Assert.Equal(1, Form1.weapon(1).発射確認)
        ' The shot passes the goal (object 21) and is still flying.
        Assert.True(Form1.weapon(1).x > Form1.enemy(21).x + 50)
    End Sub

    <Fact>
    Sub 蜘蛛の弾が当たると一機減る()
        イェアを置く(1320, 440)
        ' The spider (object 14) fires on its own counter, so the test waits up to 60 frames for a
        ' hit.
        For i As Integer = 1 To 60
            フレーム(1)
            If Form1.イェア.残機 = 2 Then Exit For
        Next
        Assert.Equal(2, Form1.イェア.残機)
        ' A bullet hit sets the death image.
        Assert.Equal(c_iea.死亡, Form1.イェア.画像の状態)
        Assert.True(Form1.enemy(14).弾発射時刻 > 0)
    End Sub

    <Fact>
    Sub ミスすると50フレーム後に面をやり直し最後はゲームオーバー()
        ' The bear is moved away so the player falls straight down from y 560.
        Form1.enemy(12).x = 1000
        イェアを置く(300, 560)
        フレーム(1)
        ' Falling off costs a life and enters mode 4.
        Assert.Equal(4, Form1.ゲームモード)
        Assert.Equal(2, Form1.イェア.残機)
        フレーム(49)
        Assert.Equal(4, Form1.ゲームモード)
        フレーム(1)
        ' The 50th waiting frame restarts the stage: positions reload from the file, and lives
        ' stay at 2.
        Assert.Equal(1, Form1.ゲームモード)
        Assert.Equal(500.0, Form1.enemy(12).x)
        Assert.Equal(100.0, Form1.イェア.x)
        Assert.Equal(2, Form1.イェア.残機)

        Form1.イェア.残機 = 1
        イェアを置く(300, 560)
        フレーム(1)
        ' With one life left, the miss ends the game in mode 2.
        Assert.Equal(2, Form1.ゲームモード)
        Assert.True(Form1.メッセージ２.Visible)
        Dim x As Double = Form1.enemy(12).x
        フレーム(60)
        ' In mode 2 the tick does nothing, so objects stay put.
        Assert.Equal(x, Form1.enemy(12).x)
    End Sub

    <Fact>
    Sub 一面のゴールで二面へ二面のゴールで残機ボーナス()
        イェアを置く(3350, 440)
        フレーム(1)
        ' The stage 1 goal gives 500 points and mode 3.
        Assert.Equal(500, Form1.スコア)
        Assert.Equal(3, Form1.ゲームモード)
        Assert.True(Form1.メッセージ.Visible)
        フレーム(150)
        ' After 150 frames of waiting, stage 2 is loaded, where object 10 is a ザコクモ.
        Assert.Equal(2, Form1.面)
        Assert.Equal(1, Form1.ゲームモード)
        Assert.False(Form1.メッセージ.Visible)
        Assert.Equal(c_enemy.ザコクモ, Form1.enemy(10).種類)

        イェアを置く(3050, 440)
        フレーム(1)
        Assert.Equal(5, Form1.ゲームモード)
        Assert.True(Form1.メッセージ３.Visible)
        ' Stage 2's goal ends in game clear with 100000 points per remaining life, so 3 lives add
        ' 300000.
        Assert.Equal(500 + 3 * 100000, Form1.スコア)
    End Sub
End Class
