<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.メッセージ = New System.Windows.Forms.Label()
        Me.メッセージ２ = New System.Windows.Forms.Label()
        Me.メッセージ３ = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 30
        '
        'メッセージ
        '
        Me.メッセージ.Font = New System.Drawing.Font("Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
        Me.メッセージ.Location = New System.Drawing.Point(100, 250)
        Me.メッセージ.Name = "メッセージ"
        Me.メッセージ.Size = New System.Drawing.Size(600, 80)
        Me.メッセージ.Text = "STAGE CLEAR!"
        Me.メッセージ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.メッセージ.Visible = False
        '
        'メッセージ２
        '
        Me.メッセージ２.Font = Me.メッセージ.Font
        Me.メッセージ２.Location = Me.メッセージ.Location
        Me.メッセージ２.Name = "メッセージ２"
        Me.メッセージ２.Size = Me.メッセージ.Size
        Me.メッセージ２.Text = "GAME OVER"
        Me.メッセージ２.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.メッセージ２.Visible = False
        '
        'メッセージ３
        '
        Me.メッセージ３.Font = Me.メッセージ.Font
        Me.メッセージ３.Location = Me.メッセージ.Location
        Me.メッセージ３.Name = "メッセージ３"
        Me.メッセージ３.Size = Me.メッセージ.Size
        Me.メッセージ３.Text = "GAME CLEAR!"
        Me.メッセージ３.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.メッセージ３.Visible = False
        '
        'Form1
        '
        Me.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.メッセージ)
        Me.Controls.Add(Me.メッセージ２)
        Me.Controls.Add(Me.メッセージ３)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Sans Serif", 14.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "イェアアアアア"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents メッセージ As System.Windows.Forms.Label
    Friend WithEvents メッセージ２ As System.Windows.Forms.Label
    Friend WithEvents メッセージ３ As System.Windows.Forms.Label

End Class
