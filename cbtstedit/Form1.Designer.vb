Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	'Form1 がコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)

		CommForm1 = Nothing
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
	Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
	Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
	Friend WithEvents MenuNew As System.Windows.Forms.MenuItem
	Friend WithEvents MenuOpen As System.Windows.Forms.MenuItem
	Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem
	Friend WithEvents MenuVer As System.Windows.Forms.MenuItem
	Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents MenuSave As System.Windows.Forms.MenuItem
	Friend WithEvents MenuMovement As System.Windows.Forms.MenuItem
	Friend WithEvents MenuTest As System.Windows.Forms.MenuItem
	Friend WithEvents MenuMainVer As System.Windows.Forms.MenuItem
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents CBList As System.Windows.Forms.ComboBox
	Friend WithEvents TBStr As System.Windows.Forms.TextBox
	Friend WithEvents PBPrev As System.Windows.Forms.PictureBox
	Friend WithEvents PnNum As System.Windows.Forms.Panel
	Friend WithEvents TBNum As System.Windows.Forms.TextBox
	Friend WithEvents PBNum As System.Windows.Forms.PictureBox
	Friend WithEvents Label1 As System.Windows.Forms.Label

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.RadioButton1 = New System.Windows.Forms.RadioButton()
		Me.RadioButton2 = New System.Windows.Forms.RadioButton()
		Me.RadioButton3 = New System.Windows.Forms.RadioButton()
		Me.RadioButton4 = New System.Windows.Forms.RadioButton()
		Me.MainMenu1 = New System.Windows.Forms.MainMenu()
		Me.MenuFile = New System.Windows.Forms.MenuItem()
		Me.MenuNew = New System.Windows.Forms.MenuItem()
		Me.MenuItem1 = New System.Windows.Forms.MenuItem()
		Me.MenuOpen = New System.Windows.Forms.MenuItem()
		Me.MenuSave = New System.Windows.Forms.MenuItem()
		Me.MenuItem2 = New System.Windows.Forms.MenuItem()
		Me.MenuExit = New System.Windows.Forms.MenuItem()
		Me.MenuMovement = New System.Windows.Forms.MenuItem()
		Me.MenuTest = New System.Windows.Forms.MenuItem()
		Me.MenuHelp = New System.Windows.Forms.MenuItem()
		Me.MenuVer = New System.Windows.Forms.MenuItem()
		Me.MenuMainVer = New System.Windows.Forms.MenuItem()
		Me.CheckBox1 = New System.Windows.Forms.CheckBox()
		Me.ComboBox1 = New System.Windows.Forms.ComboBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.TabControl1 = New System.Windows.Forms.TabControl()
		Me.TabPage1 = New System.Windows.Forms.TabPage()
		Me.TabPage4 = New System.Windows.Forms.TabPage()
		Me.ListBox1 = New System.Windows.Forms.ListBox()
		Me.TextBox1 = New System.Windows.Forms.TextBox()
		Me.CBList = New System.Windows.Forms.ComboBox()
		Me.TBStr = New System.Windows.Forms.TextBox()
		Me.PBPrev = New System.Windows.Forms.PictureBox()
		Me.PnNum = New System.Windows.Forms.Panel()
		Me.TBNum = New System.Windows.Forms.TextBox()
		Me.PBNum = New System.Windows.Forms.PictureBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.GroupBox1.SuspendLayout()
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.TabPage4.SuspendLayout()
		Me.PnNum.SuspendLayout()
		Me.SuspendLayout()
		'
		'PictureBox1
		'
		Me.PictureBox1.BackColor = System.Drawing.Color.White
		Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PictureBox1.Location = New System.Drawing.Point(8, 16)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(241, 150)
		Me.PictureBox1.TabIndex = 0
		Me.PictureBox1.TabStop = False
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.RadioButton1)
		Me.GroupBox1.Controls.Add(Me.RadioButton2)
		Me.GroupBox1.Controls.Add(Me.RadioButton3)
		Me.GroupBox1.Controls.Add(Me.RadioButton4)
		Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.GroupBox1.Location = New System.Drawing.Point(256, 11)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(96, 96)
		Me.GroupBox1.TabIndex = 1
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "編集対象"
		'
		'RadioButton1
		'
		Me.RadioButton1.Checked = True
		Me.RadioButton1.Location = New System.Drawing.Point(8, 16)
		Me.RadioButton1.Name = "RadioButton1"
		Me.RadioButton1.Size = New System.Drawing.Size(72, 16)
		Me.RadioButton1.TabIndex = 0
		Me.RadioButton1.TabStop = True
		Me.RadioButton1.Text = "床"
		'
		'RadioButton2
		'
		Me.RadioButton2.Location = New System.Drawing.Point(8, 32)
		Me.RadioButton2.Name = "RadioButton2"
		Me.RadioButton2.Size = New System.Drawing.Size(72, 16)
		Me.RadioButton2.TabIndex = 0
		Me.RadioButton2.Text = "天井"
		'
		'RadioButton3
		'
		Me.RadioButton3.Location = New System.Drawing.Point(8, 56)
		Me.RadioButton3.Name = "RadioButton3"
		Me.RadioButton3.Size = New System.Drawing.Size(72, 16)
		Me.RadioButton3.TabIndex = 0
		Me.RadioButton3.Text = "標準水位"
		'
		'RadioButton4
		'
		Me.RadioButton4.Location = New System.Drawing.Point(8, 72)
		Me.RadioButton4.Name = "RadioButton4"
		Me.RadioButton4.Size = New System.Drawing.Size(72, 16)
		Me.RadioButton4.TabIndex = 0
		Me.RadioButton4.Text = "波の幅"
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MenuMovement, Me.MenuHelp})
		'
		'MenuFile
		'
		Me.MenuFile.Index = 0
		Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuNew, Me.MenuItem1, Me.MenuOpen, Me.MenuSave, Me.MenuItem2, Me.MenuExit})
		Me.MenuFile.Text = "ﾌｧｲﾙ(&F)"
		'
		'MenuNew
		'
		Me.MenuNew.Index = 0
		Me.MenuNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
		Me.MenuNew.Text = "新規作成(&N)"
		'
		'MenuItem1
		'
		Me.MenuItem1.Index = 1
		Me.MenuItem1.Text = "-"
		'
		'MenuOpen
		'
		Me.MenuOpen.Index = 2
		Me.MenuOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
		Me.MenuOpen.Text = "開く(&O)..."
		'
		'MenuSave
		'
		Me.MenuSave.Index = 3
		Me.MenuSave.Text = "名前を付けて保存(&S)..."
		'
		'MenuItem2
		'
		Me.MenuItem2.Index = 4
		Me.MenuItem2.Text = "-"
		'
		'MenuExit
		'
		Me.MenuExit.Index = 5
		Me.MenuExit.Text = "終了(&X)"
		'
		'MenuMovement
		'
		Me.MenuMovement.Index = 1
		Me.MenuMovement.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuTest})
		Me.MenuMovement.Text = "動作(&M)"
		'
		'MenuTest
		'
		Me.MenuTest.Index = 0
		Me.MenuTest.Shortcut = System.Windows.Forms.Shortcut.F5
		Me.MenuTest.Text = "ﾃｽﾄ(&T)..."
		'
		'MenuHelp
		'
		Me.MenuHelp.Index = 2
		Me.MenuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuVer, Me.MenuMainVer})
		Me.MenuHelp.Text = "ﾍﾙﾌﾟ(&H)"
		'
		'MenuVer
		'
		Me.MenuVer.Index = 0
		Me.MenuVer.Text = "ﾊﾞｰｼﾞｮﾝ情報(&V)..."
		'
		'MenuMainVer
		'
		Me.MenuMainVer.Index = 1
		Me.MenuMainVer.Text = "chibitankのﾊﾞｰｼﾞｮﾝ情報(&M)..."
		'
		'CheckBox1
		'
		Me.CheckBox1.Location = New System.Drawing.Point(256, 120)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.Size = New System.Drawing.Size(96, 16)
		Me.CheckBox1.TabIndex = 2
		Me.CheckBox1.Text = "ｱｳﾄﾗｲﾝ表示"
		'
		'ComboBox1
		'
		Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBox1.Items.AddRange(New Object() {"背景色", "地面の色", "地面の境界色", "水の色", "水の境界色"})
		Me.ComboBox1.Location = New System.Drawing.Point(256, 168)
		Me.ComboBox1.Name = "ComboBox1"
		Me.ComboBox1.Size = New System.Drawing.Size(96, 20)
		Me.ComboBox1.TabIndex = 5
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(192, 172)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(64, 16)
		Me.Label2.TabIndex = 6
		Me.Label2.Text = "色の設定 :"
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage4)
		Me.TabControl1.Location = New System.Drawing.Point(8, 0)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(368, 224)
		Me.TabControl1.TabIndex = 7
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.GroupBox1)
		Me.TabPage1.Controls.Add(Me.PictureBox1)
		Me.TabPage1.Controls.Add(Me.ComboBox1)
		Me.TabPage1.Controls.Add(Me.Label2)
		Me.TabPage1.Controls.Add(Me.CheckBox1)
		Me.TabPage1.Location = New System.Drawing.Point(4, 21)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Size = New System.Drawing.Size(360, 199)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "基本"
		'
		'TabPage4
		'
		Me.TabPage4.Controls.Add(Me.ListBox1)
		Me.TabPage4.Controls.Add(Me.TextBox1)
		Me.TabPage4.Location = New System.Drawing.Point(4, 21)
		Me.TabPage4.Name = "TabPage4"
		Me.TabPage4.Size = New System.Drawing.Size(360, 199)
		Me.TabPage4.TabIndex = 3
		Me.TabPage4.Text = "その他"
		'
		'ListBox1
		'
		Me.ListBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.ListBox1.ItemHeight = 12
		Me.ListBox1.Location = New System.Drawing.Point(8, 8)
		Me.ListBox1.Name = "ListBox1"
		Me.ListBox1.ScrollAlwaysVisible = True
		Me.ListBox1.Size = New System.Drawing.Size(168, 184)
		Me.ListBox1.TabIndex = 9
		'
		'TextBox1
		'
		Me.TextBox1.Location = New System.Drawing.Point(184, 8)
		Me.TextBox1.Multiline = True
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.ReadOnly = True
		Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TextBox1.Size = New System.Drawing.Size(168, 184)
		Me.TextBox1.TabIndex = 8
		Me.TextBox1.Text = ""
		'
		'CBList
		'
		Me.CBList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBList.Location = New System.Drawing.Point(8, 256)
		Me.CBList.Name = "CBList"
		Me.CBList.Size = New System.Drawing.Size(312, 20)
		Me.CBList.TabIndex = 18
		Me.CBList.Visible = False
		'
		'TBStr
		'
		Me.TBStr.Location = New System.Drawing.Point(8, 256)
		Me.TBStr.Name = "TBStr"
		Me.TBStr.Size = New System.Drawing.Size(312, 19)
		Me.TBStr.TabIndex = 16
		Me.TBStr.Text = "TBStr"
		Me.TBStr.Visible = False
		'
		'PBPrev
		'
		Me.PBPrev.BackColor = System.Drawing.Color.White
		Me.PBPrev.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PBPrev.Location = New System.Drawing.Point(328, 232)
		Me.PBPrev.Name = "PBPrev"
		Me.PBPrev.Size = New System.Drawing.Size(47, 47)
		Me.PBPrev.TabIndex = 17
		Me.PBPrev.TabStop = False
		'
		'PnNum
		'
		Me.PnNum.Controls.Add(Me.TBNum)
		Me.PnNum.Controls.Add(Me.PBNum)
		Me.PnNum.Location = New System.Drawing.Point(8, 256)
		Me.PnNum.Name = "PnNum"
		Me.PnNum.Size = New System.Drawing.Size(312, 24)
		Me.PnNum.TabIndex = 15
		Me.PnNum.Visible = False
		'
		'TBNum
		'
		Me.TBNum.Location = New System.Drawing.Point(240, 0)
		Me.TBNum.Name = "TBNum"
		Me.TBNum.Size = New System.Drawing.Size(72, 19)
		Me.TBNum.TabIndex = 2
		Me.TBNum.Text = "TextBox2"
		'
		'PBNum
		'
		Me.PBNum.BackColor = System.Drawing.Color.White
		Me.PBNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PBNum.Cursor = System.Windows.Forms.Cursors.Arrow
		Me.PBNum.Location = New System.Drawing.Point(0, 0)
		Me.PBNum.Name = "PBNum"
		Me.PBNum.Size = New System.Drawing.Size(232, 19)
		Me.PBNum.TabIndex = 1
		Me.PBNum.TabStop = False
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 232)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(264, 16)
		Me.Label1.TabIndex = 14
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.ClientSize = New System.Drawing.Size(386, 291)
		Me.Controls.Add(Me.CBList)
		Me.Controls.Add(Me.TBStr)
		Me.Controls.Add(Me.PBPrev)
		Me.Controls.Add(Me.PnNum)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.TabControl1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Menu = Me.MainMenu1
		Me.Name = "Form1"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Form1"
		Me.GroupBox1.ResumeLayout(False)
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage4.ResumeLayout(False)
		Me.PnNum.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
