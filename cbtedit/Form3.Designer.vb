Partial Class Form3
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PBTrpC As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PBCS As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BtCancel As System.Windows.Forms.Button

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PBCS = New System.Windows.Forms.PictureBox()
        Me.BtFromCB = New System.Windows.Forms.Button()
        Me.BtFromFile = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.BtOK = New System.Windows.Forms.Button()
        Me.BtCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PBTrpC = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ｷｬﾗｾｯﾄ名 :"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "画像 :"
        '
        'PBCS
        '
        Me.PBCS.BackColor = System.Drawing.Color.White
        Me.PBCS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBCS.Location = New System.Drawing.Point(88, 83)
        Me.PBCS.Name = "PBCS"
        Me.PBCS.Size = New System.Drawing.Size(17, 17)
        Me.PBCS.TabIndex = 1
        Me.PBCS.TabStop = False
        '
        'BtFromCB
        '
        Me.BtFromCB.Location = New System.Drawing.Point(120, 80)
        Me.BtFromCB.Name = "BtFromCB"
        Me.BtFromCB.Size = New System.Drawing.Size(144, 24)
        Me.BtFromCB.TabIndex = 2
        Me.BtFromCB.Text = "クリップボードから設定"
        '
        'BtFromFile
        '
        Me.BtFromFile.Location = New System.Drawing.Point(120, 104)
        Me.BtFromFile.Name = "BtFromFile"
        Me.BtFromFile.Size = New System.Drawing.Size(144, 24)
        Me.BtFromFile.TabIndex = 3
        Me.BtFromFile.Text = "画像ファイルから設定 ..."
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(120, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(144, 19)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "no_name"
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(8, 224)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(120, 24)
        Me.BtOK.TabIndex = 5
        Me.BtOK.Text = "保存(&S)"
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(144, 224)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(120, 24)
        Me.BtCancel.TabIndex = 6
        Me.BtCancel.Text = "戻る(&R)"
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(8, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(256, 56)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "※ｷｬﾗｾｯﾄは必ず「group.cbd」というﾌｧｲﾙ名で、本体と同じﾌｫﾙﾀﾞにある「obj」ﾌｫﾙﾀﾞ内のﾌｫﾙﾀﾞ" & _
            "に保存して下さい。それ以外の場所に保存したり、違う名前で保存すると、本体が正しく認識し" & _
            "ません。"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "透過色 :"
        '
        'PBTrpC
        '
        Me.PBTrpC.BackColor = System.Drawing.Color.White
        Me.PBTrpC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PBTrpC.Location = New System.Drawing.Point(80, 136)
        Me.PBTrpC.Name = "PBTrpC"
        Me.PBTrpC.Size = New System.Drawing.Size(24, 24)
        Me.PBTrpC.TabIndex = 13
        Me.PBTrpC.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(120, 136)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(144, 24)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "画像から取得 ..."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "作者名 :"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(120, 32)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(144, 19)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Text = "no_name"
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(8, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(256, 16)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "※[文字列] : 半角英数字・記号( + - / _ . ! ? : )"
        '
        'Form3
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(274, 258)
        Me.Controls.Add(Me.PBTrpC)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtOK)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.BtFromCB)
        Me.Controls.Add(Me.BtFromFile)
        Me.Controls.Add(Me.PBCS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ｷｬﾗｾｯﾄｸﾞﾙｰﾌﾟﾃﾞｰﾀの作成"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtFromCB As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents BtFromFile As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents BtOK As System.Windows.Forms.Button

End Class
