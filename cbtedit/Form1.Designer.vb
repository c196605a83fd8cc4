Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'Form がコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        cbteditf.CommForm1 = Nothing
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents CBList As System.Windows.Forms.ComboBox
    Friend WithEvents TBStr As System.Windows.Forms.TextBox
    Friend WithEvents MenuMove As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSaveSend As System.Windows.Forms.MenuItem
    Friend WithEvents MenuShowSt As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCS As System.Windows.Forms.MenuItem
    Friend WithEvents PBPrev As System.Windows.Forms.PictureBox
    Friend WithEvents MenuVerMain As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents MenuTrCOne As System.Windows.Forms.MenuItem
    Friend WithEvents PnNum As System.Windows.Forms.Panel
    Friend WithEvents MenuTrCAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTrCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents BtFromFile As System.Windows.Forms.Button
    Friend WithEvents MenuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents TBNum As System.Windows.Forms.TextBox
    Friend WithEvents LbDoSel As System.Windows.Forms.Label
    Friend WithEvents BtFromCB As System.Windows.Forms.Button
    Friend WithEvents BtGetTrpCFromP As System.Windows.Forms.Button
    Friend WithEvents PBSelTrpColor As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LbSelTrpColor As System.Windows.Forms.Label
    Friend WithEvents PBNum As System.Windows.Forms.PictureBox
    Friend WithEvents BtFromBCbt As System.Windows.Forms.Button
    Friend WithEvents BtGun As System.Windows.Forms.Button
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents PBChPRA2 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuNew As System.Windows.Forms.MenuItem
    Friend WithEvents LbChP4 As System.Windows.Forms.Label
    Friend WithEvents PBChPRA1 As System.Windows.Forms.PictureBox
    Friend WithEvents LbChP3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PBChPRN1 As System.Windows.Forms.PictureBox
    Friend WithEvents PBChPRN2 As System.Windows.Forms.PictureBox
    Friend WithEvents PBChPLA2 As System.Windows.Forms.PictureBox
    Friend WithEvents PBChPLA1 As System.Windows.Forms.PictureBox
    Friend WithEvents LbChP2 As System.Windows.Forms.Label
    Friend WithEvents MenuVer As System.Windows.Forms.MenuItem
    Friend WithEvents PBChPLN2 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuTest As System.Windows.Forms.MenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents PBChPLN1 As System.Windows.Forms.PictureBox
    Friend WithEvents LbChP1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
    '
    ' メモ: 
    ' 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    '
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuFile = New System.Windows.Forms.MenuItem
        Me.MenuOpen = New System.Windows.Forms.MenuItem
        Me.MenuSaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuSaveSend = New System.Windows.Forms.MenuItem
        Me.MenuCS = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuExit = New System.Windows.Forms.MenuItem
        Me.MenuEdit = New System.Windows.Forms.MenuItem
        Me.MenuTrCopy = New System.Windows.Forms.MenuItem
        Me.MenuTrCAll = New System.Windows.Forms.MenuItem
        Me.MenuTrCOne = New System.Windows.Forms.MenuItem
        Me.MenuShowSt = New System.Windows.Forms.MenuItem
        Me.MenuMove = New System.Windows.Forms.MenuItem
        Me.MenuTest = New System.Windows.Forms.MenuItem
        Me.MenuHelp = New System.Windows.Forms.MenuItem
        Me.MenuVer = New System.Windows.Forms.MenuItem
        Me.MenuVerMain = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.BtFromCB = New System.Windows.Forms.Button
        Me.LbDoSel = New System.Windows.Forms.Label
        Me.BtFromFile = New System.Windows.Forms.Button
        Me.PBSelTrpColor = New System.Windows.Forms.PictureBox
        Me.PBChPLA1 = New System.Windows.Forms.PictureBox
        Me.PBChPLN1 = New System.Windows.Forms.PictureBox
        Me.LbChP1 = New System.Windows.Forms.Label
        Me.PBChPLN2 = New System.Windows.Forms.PictureBox
        Me.LbChP2 = New System.Windows.Forms.Label
        Me.PBChPLA2 = New System.Windows.Forms.PictureBox
        Me.PBChPRN2 = New System.Windows.Forms.PictureBox
        Me.PBChPRN1 = New System.Windows.Forms.PictureBox
        Me.LbChP3 = New System.Windows.Forms.Label
        Me.PBChPRA1 = New System.Windows.Forms.PictureBox
        Me.LbChP4 = New System.Windows.Forms.Label
        Me.PBChPRA2 = New System.Windows.Forms.PictureBox
        Me.BtFromBCbt = New System.Windows.Forms.Button
        Me.LbSelTrpColor = New System.Windows.Forms.Label
        Me.BtGetTrpCFromP = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.BtGun = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TBStr = New System.Windows.Forms.TextBox
        Me.PnNum = New System.Windows.Forms.Panel
        Me.TBNum = New System.Windows.Forms.TextBox
        Me.PBNum = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PBPrev = New System.Windows.Forms.PictureBox
        Me.CBList = New System.Windows.Forms.ComboBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuNew = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.PnNum.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MenuEdit, Me.MenuMove, Me.MenuHelp})
        '
        'MenuFile
        '
        Me.MenuFile.Index = 0
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuNew, Me.MenuItem1, Me.MenuOpen, Me.MenuSaveAs, Me.MenuItem3, Me.MenuSaveSend, Me.MenuCS, Me.MenuItem2, Me.MenuExit})
        Me.MenuFile.Text = "ﾌｧｲﾙ(&F)"
        '
        'MenuOpen
        '
        Me.MenuOpen.Index = 2
        Me.MenuOpen.Text = "開く(&O)..."
        '
        'MenuSaveAs
        '
        Me.MenuSaveAs.Index = 3
        Me.MenuSaveAs.Text = "名前を付けて保存(&A)..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        Me.MenuItem3.Text = "-"
        '
        'MenuSaveSend
        '
        Me.MenuSaveSend.Index = 5
        Me.MenuSaveSend.Text = "ｷｬﾗ送信用で保存(&S)..."
        '
        'MenuCS
        '
        Me.MenuCS.Index = 6
        Me.MenuCS.Text = "ｷｬﾗｾｯﾄｸﾞﾙｰﾌﾟﾃﾞｰﾀの作成(&G)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 7
        Me.MenuItem2.Text = "-"
        '
        'MenuExit
        '
        Me.MenuExit.Index = 8
        Me.MenuExit.Text = "終了(&X)"
        '
        'MenuEdit
        '
        Me.MenuEdit.Index = 1
        Me.MenuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuTrCopy, Me.MenuShowSt})
        Me.MenuEdit.Text = "編集(&E)"
        '
        'MenuTrCopy
        '
        Me.MenuTrCopy.Enabled = False
        Me.MenuTrCopy.Index = 0
        Me.MenuTrCopy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuTrCAll, Me.MenuTrCOne})
        Me.MenuTrCopy.Text = "砲塔[0]の..."
        '
        'MenuTrCAll
        '
        Me.MenuTrCAll.Index = 0
        Me.MenuTrCAll.Text = "全ての設定をｺﾋﾟｰ(&A)..."
        '
        'MenuTrCOne
        '
        Me.MenuTrCOne.Index = 1
        Me.MenuTrCOne.Text = "(設定)をｺﾋﾟｰ(&O)..."
        '
        'MenuShowSt
        '
        Me.MenuShowSt.Enabled = False
        Me.MenuShowSt.Index = 1
        Me.MenuShowSt.Text = "現在選択している設定の一覧(&S)"
        '
        'MenuMove
        '
        Me.MenuMove.Index = 2
        Me.MenuMove.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuTest})
        Me.MenuMove.Text = "動作(&M)"
        '
        'MenuTest
        '
        Me.MenuTest.Index = 0
        Me.MenuTest.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.MenuTest.Text = "ﾃｽﾄ(&T)..."
        '
        'MenuHelp
        '
        Me.MenuHelp.Index = 3
        Me.MenuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuVer, Me.MenuVerMain})
        Me.MenuHelp.Text = "ﾍﾙﾌﾟ(&H)"
        '
        'MenuVer
        '
        Me.MenuVer.Index = 0
        Me.MenuVer.Text = "ﾊﾞｰｼﾞｮﾝ情報(&V)..."
        '
        'MenuVerMain
        '
        Me.MenuVerMain.Index = 1
        Me.MenuVerMain.Text = "chibitankのﾊﾞｰｼﾞｮﾝ情報(&M)..."
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(8, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(328, 208)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ListBox1)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(320, 183)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "本体"
        '
        'ListBox1
        '
        Me.ListBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(8, 8)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(144, 160)
        Me.ListBox1.TabIndex = 7
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(160, 8)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(152, 160)
        Me.TextBox1.TabIndex = 6
        Me.TextBox1.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.BtFromCB)
        Me.TabPage2.Controls.Add(Me.LbDoSel)
        Me.TabPage2.Controls.Add(Me.BtFromFile)
        Me.TabPage2.Controls.Add(Me.PBSelTrpColor)
        Me.TabPage2.Controls.Add(Me.PBChPLA1)
        Me.TabPage2.Controls.Add(Me.PBChPLN1)
        Me.TabPage2.Controls.Add(Me.LbChP1)
        Me.TabPage2.Controls.Add(Me.PBChPLN2)
        Me.TabPage2.Controls.Add(Me.LbChP2)
        Me.TabPage2.Controls.Add(Me.PBChPLA2)
        Me.TabPage2.Controls.Add(Me.PBChPRN2)
        Me.TabPage2.Controls.Add(Me.PBChPRN1)
        Me.TabPage2.Controls.Add(Me.LbChP3)
        Me.TabPage2.Controls.Add(Me.PBChPRA1)
        Me.TabPage2.Controls.Add(Me.LbChP4)
        Me.TabPage2.Controls.Add(Me.PBChPRA2)
        Me.TabPage2.Controls.Add(Me.BtFromBCbt)
        Me.TabPage2.Controls.Add(Me.LbSelTrpColor)
        Me.TabPage2.Controls.Add(Me.BtGetTrpCFromP)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(320, 183)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "本体画像"
        '
        'BtFromCB
        '
        Me.BtFromCB.Location = New System.Drawing.Point(120, 56)
        Me.BtFromCB.Name = "BtFromCB"
        Me.BtFromCB.Size = New System.Drawing.Size(192, 24)
        Me.BtFromCB.TabIndex = 7
        Me.BtFromCB.Text = "クリップボードから設定"
        '
        'LbDoSel
        '
        Me.LbDoSel.Location = New System.Drawing.Point(8, 64)
        Me.LbDoSel.Name = "LbDoSel"
        Me.LbDoSel.Size = New System.Drawing.Size(128, 16)
        Me.LbDoSel.TabIndex = 5
        Me.LbDoSel.Text = "選択したものを..."
        '
        'BtFromFile
        '
        Me.BtFromFile.Location = New System.Drawing.Point(120, 80)
        Me.BtFromFile.Name = "BtFromFile"
        Me.BtFromFile.Size = New System.Drawing.Size(192, 24)
        Me.BtFromFile.TabIndex = 6
        Me.BtFromFile.Text = "画像ファイルから設定 ..."
        '
        'PBSelTrpColor
        '
        Me.PBSelTrpColor.BackColor = System.Drawing.Color.White
        Me.PBSelTrpColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PBSelTrpColor.Location = New System.Drawing.Point(120, 112)
        Me.PBSelTrpColor.Name = "PBSelTrpColor"
        Me.PBSelTrpColor.Size = New System.Drawing.Size(48, 24)
        Me.PBSelTrpColor.TabIndex = 4
        Me.PBSelTrpColor.TabStop = False
        '
        'PBChPLA1
        '
        Me.PBChPLA1.BackColor = System.Drawing.Color.White
        Me.PBChPLA1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBChPLA1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PBChPLA1.Location = New System.Drawing.Point(96, 29)
        Me.PBChPLA1.Name = "PBChPLA1"
        Me.PBChPLA1.Size = New System.Drawing.Size(17, 17)
        Me.PBChPLA1.TabIndex = 1
        Me.PBChPLA1.TabStop = False
        '
        'PBChPLN1
        '
        Me.PBChPLN1.BackColor = System.Drawing.Color.White
        Me.PBChPLN1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBChPLN1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PBChPLN1.Location = New System.Drawing.Point(96, 5)
        Me.PBChPLN1.Name = "PBChPLN1"
        Me.PBChPLN1.Size = New System.Drawing.Size(17, 17)
        Me.PBChPLN1.TabIndex = 1
        Me.PBChPLN1.TabStop = False
        '
        'LbChP1
        '
        Me.LbChP1.BackColor = System.Drawing.SystemColors.Control
        Me.LbChP1.Location = New System.Drawing.Point(8, 8)
        Me.LbChP1.Name = "LbChP1"
        Me.LbChP1.Size = New System.Drawing.Size(80, 16)
        Me.LbChP1.TabIndex = 0
        Me.LbChP1.Text = "普通画像左 :"
        '
        'PBChPLN2
        '
        Me.PBChPLN2.BackColor = System.Drawing.Color.White
        Me.PBChPLN2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBChPLN2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PBChPLN2.Location = New System.Drawing.Point(120, 5)
        Me.PBChPLN2.Name = "PBChPLN2"
        Me.PBChPLN2.Size = New System.Drawing.Size(17, 17)
        Me.PBChPLN2.TabIndex = 1
        Me.PBChPLN2.TabStop = False
        '
        'LbChP2
        '
        Me.LbChP2.BackColor = System.Drawing.SystemColors.Control
        Me.LbChP2.Location = New System.Drawing.Point(8, 32)
        Me.LbChP2.Name = "LbChP2"
        Me.LbChP2.Size = New System.Drawing.Size(80, 16)
        Me.LbChP2.TabIndex = 0
        Me.LbChP2.Text = "攻撃画像左 :"
        '
        'PBChPLA2
        '
        Me.PBChPLA2.BackColor = System.Drawing.Color.White
        Me.PBChPLA2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBChPLA2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PBChPLA2.Location = New System.Drawing.Point(120, 29)
        Me.PBChPLA2.Name = "PBChPLA2"
        Me.PBChPLA2.Size = New System.Drawing.Size(17, 17)
        Me.PBChPLA2.TabIndex = 1
        Me.PBChPLA2.TabStop = False
        '
        'PBChPRN2
        '
        Me.PBChPRN2.BackColor = System.Drawing.Color.White
        Me.PBChPRN2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBChPRN2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PBChPRN2.Location = New System.Drawing.Point(296, 5)
        Me.PBChPRN2.Name = "PBChPRN2"
        Me.PBChPRN2.Size = New System.Drawing.Size(17, 17)
        Me.PBChPRN2.TabIndex = 1
        Me.PBChPRN2.TabStop = False
        '
        'PBChPRN1
        '
        Me.PBChPRN1.BackColor = System.Drawing.Color.White
        Me.PBChPRN1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBChPRN1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PBChPRN1.Location = New System.Drawing.Point(272, 5)
        Me.PBChPRN1.Name = "PBChPRN1"
        Me.PBChPRN1.Size = New System.Drawing.Size(17, 17)
        Me.PBChPRN1.TabIndex = 1
        Me.PBChPRN1.TabStop = False
        '
        'LbChP3
        '
        Me.LbChP3.BackColor = System.Drawing.SystemColors.Control
        Me.LbChP3.Location = New System.Drawing.Point(184, 8)
        Me.LbChP3.Name = "LbChP3"
        Me.LbChP3.Size = New System.Drawing.Size(80, 16)
        Me.LbChP3.TabIndex = 0
        Me.LbChP3.Text = "普通画像右 :"
        '
        'PBChPRA1
        '
        Me.PBChPRA1.BackColor = System.Drawing.Color.White
        Me.PBChPRA1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBChPRA1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PBChPRA1.Location = New System.Drawing.Point(272, 29)
        Me.PBChPRA1.Name = "PBChPRA1"
        Me.PBChPRA1.Size = New System.Drawing.Size(17, 17)
        Me.PBChPRA1.TabIndex = 1
        Me.PBChPRA1.TabStop = False
        '
        'LbChP4
        '
        Me.LbChP4.BackColor = System.Drawing.SystemColors.Control
        Me.LbChP4.Location = New System.Drawing.Point(184, 32)
        Me.LbChP4.Name = "LbChP4"
        Me.LbChP4.Size = New System.Drawing.Size(80, 16)
        Me.LbChP4.TabIndex = 0
        Me.LbChP4.Text = "攻撃画像右 :"
        '
        'PBChPRA2
        '
        Me.PBChPRA2.BackColor = System.Drawing.Color.White
        Me.PBChPRA2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBChPRA2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PBChPRA2.Location = New System.Drawing.Point(296, 29)
        Me.PBChPRA2.Name = "PBChPRA2"
        Me.PBChPRA2.Size = New System.Drawing.Size(17, 17)
        Me.PBChPRA2.TabIndex = 1
        Me.PBChPRA2.TabStop = False
        '
        'BtFromBCbt
        '
        Me.BtFromBCbt.Location = New System.Drawing.Point(8, 152)
        Me.BtFromBCbt.Name = "BtFromBCbt"
        Me.BtFromBCbt.Size = New System.Drawing.Size(304, 24)
        Me.BtFromBCbt.TabIndex = 3
        Me.BtFromBCbt.Text = "前バージョンのchibitank用画像で一括設定 ..."
        '
        'LbSelTrpColor
        '
        Me.LbSelTrpColor.Location = New System.Drawing.Point(8, 120)
        Me.LbSelTrpColor.Name = "LbSelTrpColor"
        Me.LbSelTrpColor.Size = New System.Drawing.Size(56, 16)
        Me.LbSelTrpColor.TabIndex = 2
        Me.LbSelTrpColor.Text = "透過色 :"
        '
        'BtGetTrpCFromP
        '
        Me.BtGetTrpCFromP.Location = New System.Drawing.Point(176, 112)
        Me.BtGetTrpCFromP.Name = "BtGetTrpCFromP"
        Me.BtGetTrpCFromP.Size = New System.Drawing.Size(136, 24)
        Me.BtGetTrpCFromP.TabIndex = 3
        Me.BtGetTrpCFromP.Text = "画像から取得"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ListBox2)
        Me.TabPage3.Controls.Add(Me.ComboBox1)
        Me.TabPage3.Controls.Add(Me.BtGun)
        Me.TabPage3.Controls.Add(Me.TextBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(320, 183)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "砲塔"
        '
        'ListBox2
        '
        Me.ListBox2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(8, 40)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.ScrollAlwaysVisible = True
        Me.ListBox2.Size = New System.Drawing.Size(144, 136)
        Me.ListBox2.TabIndex = 8
        '
        'ComboBox1
        '
        Me.ComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(8, 8)
        Me.ComboBox1.MaxDropDownItems = 10
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(144, 20)
        Me.ComboBox1.TabIndex = 4
        '
        'BtGun
        '
        Me.BtGun.Location = New System.Drawing.Point(160, 8)
        Me.BtGun.Name = "BtGun"
        Me.BtGun.Size = New System.Drawing.Size(152, 20)
        Me.BtGun.TabIndex = 2
        Me.BtGun.Text = "この砲塔を有効する(&U)"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(160, 40)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.Size = New System.Drawing.Size(152, 136)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Text = ""
        '
        'TBStr
        '
        Me.TBStr.Location = New System.Drawing.Point(8, 240)
        Me.TBStr.Name = "TBStr"
        Me.TBStr.Size = New System.Drawing.Size(272, 19)
        Me.TBStr.TabIndex = 11
        Me.TBStr.Text = "TBStr"
        Me.TBStr.Visible = False
        '
        'PnNum
        '
        Me.PnNum.Controls.Add(Me.TBNum)
        Me.PnNum.Controls.Add(Me.PBNum)
        Me.PnNum.Location = New System.Drawing.Point(8, 240)
        Me.PnNum.Name = "PnNum"
        Me.PnNum.Size = New System.Drawing.Size(272, 24)
        Me.PnNum.TabIndex = 10
        Me.PnNum.Visible = False
        '
        'TBNum
        '
        Me.TBNum.Location = New System.Drawing.Point(200, 0)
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
        Me.PBNum.Size = New System.Drawing.Size(192, 19)
        Me.PBNum.TabIndex = 1
        Me.PBNum.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 216)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Label1"
        '
        'PBPrev
        '
        Me.PBPrev.BackColor = System.Drawing.Color.White
        Me.PBPrev.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBPrev.Location = New System.Drawing.Point(289, 212)
        Me.PBPrev.Name = "PBPrev"
        Me.PBPrev.Size = New System.Drawing.Size(47, 47)
        Me.PBPrev.TabIndex = 12
        Me.PBPrev.TabStop = False
        '
        'CBList
        '
        Me.CBList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBList.Location = New System.Drawing.Point(8, 240)
        Me.CBList.Name = "CBList"
        Me.CBList.Size = New System.Drawing.Size(272, 20)
        Me.CBList.TabIndex = 13
        Me.CBList.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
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
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(344, 267)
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
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.PnNum.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
