' Runs the stage editor window: mouse drags on PictureBox1 set ground heights, ceiling depths and
' the water level and height. Each change is redrawn either filled (ClsWBc then ClsWGnd) or as an
' outline (DrawOutLine). Stage parameters come from the chml table and their current values from
' chmv. Selecting a row in ListBox1 sets seli and the range fields, and PBNum drags or TBNum
' typing then clamp the value into chmv and redraw the bar through DrawNumBar. The test menus
' launch cbtank.exe and keep the form disabled until shcbt_Exited runs.
Imports System.IO

Public Class Form1

	Public Sub New()
		MyBase.New()

		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()

		'InitializeComponent() 呼び出しの後で初期化処理を追加します。
		If CommForm1 Is Nothing Then
			' CommForm1 is only assigned when still empty, so the first Form1 built remains the
			' shared reference.
			CommForm1 = Me
		End If
	End Sub

	''' <summary>
	''' Chooses what a drag on PictureBox1 edits; ob_CheckedChanged keeps it in step with the radio
	''' buttons.
	''' </summary>
	Dim edmode As Integer = OPTION_GND
	''' <summary>
	''' When true, redraws use DrawOutLine instead of the filled ClsWBc and ClsWGnd pair.
	''' </summary>
	Dim outline As Boolean = False
	Private lbi As Integer

	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' グローバル文字列を設定
		apppath = System.Windows.Forms.Application.StartupPath

		' These bitmaps are made once at the picture boxes' load-time size; DrawNumBar and the
		' colour case of ListBox1_SelectedIndexChanged draw into them and then refresh the boxes.
		pbnumb = New Bitmap(PBNum.Width, PBNum.Height)
		PBNum.Image = pbnumb
		pbprevb = New Bitmap(PBPrev.Width, PBPrev.Height)
		PBPrev.Image = pbprevb

		' ステージリストを読み込み
		LoadList(apppath + "\" + "stglist.cbl")

		' ラジオボタンの配列を設定
		ob(0) = RadioButton1
		ob(1) = RadioButton2
		ob(2) = RadioButton3
		ob(3) = RadioButton4

		' ラジオボタンの CheckedChanged イベントを追加
		Dim sel As Integer
		' All four buttons share one handler added here rather than through Handles clauses.
		For sel = 0 To 3
			AddHandler ob(sel).CheckedChanged, AddressOf ob_CheckedChanged
		Next

		' グラフィック作成
		stprev = New Bitmap(SCRW, SCRH)

		PictureBox1.Image = stprev

		' マップを初期化
		ResetMap()

		Me.Text = "chibitank stage editor " & ver
	End Sub

	Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
		' マウスをクリックして移動した場合
		If e.Button = MouseButtons.Left Then
			' Each column is 16 pixels wide, so X = 100 gives column 6; the clamps below keep
			' columns within 0 to 14.
			Dim selp As Integer = e.X \ 16

			Select Case edmode
				Case OPTION_GND
					If selp < 0 Then selp = 0
					If selp > 14 Then selp = 14

					' Values are stored as picture Y coordinates, so the displayed height is SCRH
					' minus the stored value.
					gnd(selp) = e.Y
					If gnd(selp) < 0 Then gnd(selp) = 0
					If gnd(selp) > SCRH Then gnd(selp) = 168

					' Ground height plus ceiling depth may not exceed 151; when it would, the
					' ground is placed 3 pixels below the ceiling.
					If (SCRH - gnd(selp) + ugnd(selp)) > 151 Then gnd(selp) = ugnd(selp) - 3

					' A stored value of 168 is reported as a hole instead of a height.
					If gnd(selp) = 168 Then
						Label1.Text = "[ 地面 " & CStr(selp) & " ] : 穴"
					Else
						Label1.Text = "[ 地面 " & CStr(selp) & " ] : 高さ " & CStr(SCRH - gnd(selp))
					End If
				Case OPTION_UGND
					If selp < 0 Then selp = 0
					If selp > 14 Then selp = 14

					ugnd(selp) = e.Y
					If ugnd(selp) < 0 Then ugnd(selp) = 0
					If ugnd(selp) > SCRH Then ugnd(selp) = SCRH

					' Same 151 limit as for the ground, resolved here by placing the ceiling 3
					' pixels below the ground.
					If (ugnd(selp) + (SCRH - gnd(selp))) > 151 Then ugnd(selp) = gnd(selp) + 3

					Label1.Text = "[ 天井 " & CStr(selp) & " ] : 高さ " & CStr(ugnd(selp))
				Case OPTION_WTL
					map.wtl = e.Y
				Case OPTION_WTH
					' The height is the distance from the water level to the mouse, so dragging
					' above or below gives the same positive value.
					map.wvh = Math.Abs(map.wtl - e.Y)
			End Select

			If Not outline Then

				ClsWBc()
				ClsWGnd()
				PictureBox1.Refresh()
			Else

				DrawOutLine()
				PictureBox1.Refresh()
			End If
		End If

	End Sub

	Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
		' A plain press edits the point under the mouse, exactly as the first step of a drag
		' would.
		PictureBox1_MouseMove(sender, e)
	End Sub

	Private Sub ob_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		' The mode is the last digit of the button name minus one, so RadioButton1 to 4 give
		' OPTION_GND to OPTION_WTH in PictureBox1_MouseMove; renaming the buttons changes the mode.
		edmode = CInt(Strings.Right(CType(sender, RadioButton).Name, 1)) - 1
	End Sub

	Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

	End Sub

	Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
		outline = CheckBox1.Checked
		If outline Then
			DrawOutLine()
		Else

			ClsWBc()
			ClsWGnd()
		End If

		PictureBox1.Refresh()
	End Sub

	Private Sub MenuVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVer.Click
		MsgBox("chibitank stage editor ver " & ver & ControlChars.CrLf & _
				"Copyright(c) 2004 Talvizo Zalmelia" & ControlChars.CrLf & ControlChars.CrLf & _
				"cbtstgedlist ver : " & listver, MsgBoxStyle.Information)
	End Sub

	''' <summary>
	''' The dialog opens on the colour currently held for the chosen item, and map is written only
	''' on OK. Item text that matches no case leaves map unchanged.
	''' </summary>
	Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
		If ComboBox1.SelectedIndex <> -1 Then

			Dim cdl As New ColorDialog

			Select Case ComboBox1.Items.Item(ComboBox1.SelectedIndex)
				Case "背景色"
					cdl.Color = map.bgc
				Case "地面の色"
					cdl.Color = map.gndc
				Case "地面の境界色"
					cdl.Color = map.gndbc
				Case "水の色"
					cdl.Color = map.wtc
				Case "水の境界色"
					cdl.Color = map.wtbc
			End Select

			If cdl.ShowDialog = DialogResult.OK Then
				Select Case ComboBox1.Items.Item(ComboBox1.SelectedIndex)
					Case "背景色"
						map.bgc = cdl.Color
					Case "地面の色"
						map.gndc = cdl.Color
					Case "地面の境界色"
						map.gndbc = cdl.Color
					Case "水の色"
						map.wtc = cdl.Color
					Case "水の境界色"
						map.wtbc = cdl.Color
				End Select
			End If

			' In outline mode colours are not shown, so no redraw is needed.
			If Not outline Then
				ClsWBc()
				ClsWGnd()
				PictureBox1.Refresh()
			End If

		End If
	End Sub

	Private Sub MenuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpen.Click
		Dim od As New OpenFileDialog

		od.Filter = FILTER_CBS & "|" & FILTER_ALL

		If od.ShowDialog = DialogResult.OK Then
			LoadStage(od.FileName)
		End If

	End Sub

	Private Sub MenuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSave.Click
		Dim sd As New SaveFileDialog

		sd.DefaultExt = ".cbs"
		sd.Filter = FILTER_CBS & "|" & FILTER_ALL
		sd.OverwritePrompt = True

		If sd.ShowDialog = DialogResult.OK Then
			SaveStage(sd.FileName)
		End If

	End Sub

	Private Sub MenuMainVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMainVer.Click
		Dim apppath As String = System.Windows.Forms.Application.StartupPath

		If File.Exists(apppath & "\cbtank.exe") Then
			' The editor stays disabled while the game runs. SynchronizingObject raises Exited on
			' the form's thread, so the handler may touch the form.
			Dim shcbt As Process = Process.Start(apppath & "\cbtank.exe", "ver=")
			Me.Enabled = False
			shcbt.SynchronizingObject = Me
			shcbt.EnableRaisingEvents = True
			AddHandler shcbt.Exited, AddressOf shcbt_Exited
		Else
			MsgBox("cbtank.exeが見つかりません。" & ControlChars.CrLf & _
					"エディタと同じフォルダに置いて下さい。", MsgBoxStyle.Exclamation)
		End If

	End Sub

	''' <summary>
	''' Shared by both launches; removes the temporary test stage file if one exists.
	''' </summary>
	Private Sub shcbt_Exited(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim apppath As String = System.Windows.Forms.Application.StartupPath

		If File.Exists(apppath & "\" & "stgtest.cbd") Then
			File.Delete(apppath & "\" & "stgtest.cbd")
		End If

		' Toggling TopMost brings the editor back to the front once it is re-enabled.
		Me.TopMost = True
		Me.Enabled = True
		Me.TopMost = False

	End Sub

	Private Sub MenuTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTest.Click
		Dim apppath As String = System.Windows.Forms.Application.StartupPath

		If File.Exists(apppath & "\cbtank.exe") Then
			' The current edits are written first, so the game reads the stage as it is now.
			SaveStage(apppath & "\stgtest.cbd")
			Dim shcbt As Process = Process.Start(apppath & "\cbtank.exe", "teststg=" & apppath & "\stgtest.cbd")
			Me.Enabled = False
			shcbt.SynchronizingObject = Me
			shcbt.EnableRaisingEvents = True
			AddHandler shcbt.Exited, AddressOf shcbt_Exited
		Else
			MsgBox("cbtank.exeが見つかりません。" & ControlChars.CrLf & _
					"エディタと同じフォルダに置いて下さい。", MsgBoxStyle.Exclamation)
		End If
	End Sub

	''' <summary>
	''' per is a percentage from 0 to 100: with PBNum 200 wide, per 50 fills 100 pixels blue. For
	''' "ang" rows PBPrev also gets a circle with a needle at the angle held in chmv. The Graphics
	''' objects are disposed in Finally even if drawing fails.
	''' </summary>
	Private Sub DrawNumBar(ByVal per As Integer)
		Dim sb As New SolidBrush(Color.White)
		Dim pe As New Pen(Color.FromArgb(255, 0, 0))
		Dim g, g2 As Graphics

		g = Graphics.FromImage(pbnumb)
		g2 = Graphics.FromImage(pbprevb)

		Try

			g.FillRectangle(sb, New Rectangle(0, 0, PBNum.Width, PBNum.Height))
			g2.FillRectangle(sb, New Rectangle(0, 0, PBPrev.Width, PBPrev.Height))

			sb.Color = Color.FromArgb(0, 0, 255)

			g.FillRectangle(sb, New Rectangle(0, 0, CInt(per * PBNum.Width / 100), PBNum.Height))

			Select Case chml(seli, 0)
				Case "ang"
					g2.DrawEllipse(pe, New RectangleF(2, 2, PBPrev.Width - 7, PBPrev.Height - 7))
					' Degrees are turned into radians; because screen Y grows downward, larger
					' angles turn the needle clockwise.
					g2.DrawLine(pe, CInt(PBPrev.Width / 2 - 1), CInt(PBPrev.Height / 2 - 1), CInt(PBPrev.Width / 2 - 1 + Math.Cos(CInt(chmv(seli)) * (3.14 / 180)) * (PBPrev.Width / 2 - 4)), CInt(PBPrev.Height / 2 - 1 + Math.Sin(CInt(chmv(seli)) * (3.14 / 180)) * (PBPrev.Height / 2 - 4)))
			End Select

			pe.Dispose()
			sb.Dispose()

		Catch ex As Exception
			MsgBox("ｸﾞﾗﾌ描画時にｴﾗｰが発生しました。" & ControlChars.CrLf & Err.Description, MsgBoxStyle.Exclamation)
		Finally
			PBNum.Refresh()
			PBPrev.Refresh()

			g.Dispose()
			g2.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Ranges of the selected row, taken from chml columns 5 and 6 and used by the drag and text
	''' handlers.
	''' </summary>
	Private nuimaxv, nuiminv As Integer
	Private nudmaxv, nudminv As Double
	Private seli As Integer

	Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

		Dim lbc As ListBox = CType(sender, ListBox)

		' 選択インデックスを控える
		seli = lbc.SelectedIndex

		' 「その他」のTextBox1を設定
		TextBox1.Text = chml(seli, 3)

		PnNum.Visible = False
		TBStr.Visible = False
		TBNum.Enabled = False
		CBList.Visible = False

		' Column 0 of chml is the value type, column 3 the extra text, column 4 the default, and
		' columns 5 and 6 the range or list keyword.
		Select Case chml(seli, 0)
			Case "---"
				Label1.Text = ""
			Case "nui", "ang"
				PnNum.Visible = True
				TBNum.Enabled = True
				Label1.Text = "[整数] : 範囲 ( " & chml(seli, 5) & " - " & chml(seli, 6) & " )"
				nuiminv = CInt(chml(seli, 5))
				nuimaxv = CInt(chml(seli, 6))
				TBNum.Text = chmv(seli)
			Case "nud"
				PnNum.Visible = True
				TBNum.Enabled = True
				Label1.Text = "[小数] : 範囲 ( " & chml(seli, 5) & " - " & chml(seli, 6) & " )"
				nudminv = CDbl(chml(seli, 5))
				nudmaxv = CDbl(chml(seli, 6))
				TBNum.Text = chmv(seli)
			Case "str"
				TBStr.Visible = True
				Label1.Text = "[文字列] : 半角英数字・記号( + - / _ . ! ? : )"
				TBStr.Text = chmv(seli)
			Case "clr"

				' カラーダイアログオブジェクト
				Dim cdl As ColorDialog = New ColorDialog

				Dim g As Graphics = Graphics.FromImage(pbnumb)
				Dim sb As New SolidBrush(Color.FromArgb(CInt(chmv(seli))))

				PnNum.Visible = True
				TBStr.Visible = False
				TBNum.Enabled = False

				' The stored number is in RGB order (red in the low byte), while
				' Color.FromArgb(Integer) reads blue from the low byte, so red and blue are
				' swapped back and alpha set to 255.
				sb.Color = Color.FromArgb(255, sb.Color.B, sb.Color.G, sb.Color.R)

				Label1.Text = "[色]"

				TBNum.Text = chmv(seli)
				cdl.Color = sb.Color

				g.FillRectangle(sb, New Rectangle(0, 0, PBNum.Width, PBNum.Height))

				PBNum.Refresh()

				If cdl.ShowDialog = DialogResult.OK Then
					' Forces full opacity before the colour is used for the brush.
					cdl.Color = Color.FromArgb(255, cdl.Color)
					sb.Color = cdl.Color
					' Stored back in the same RGB integer form that is read when the row is next
					' selected.
					chmv(seli) = CStr(RGB(cdl.Color.R, cdl.Color.G, cdl.Color.B))
					TBNum.Text = chmv(seli)
					g.FillRectangle(sb, New Rectangle(0, 0, PBNum.Width, PBNum.Height))
					PBNum.Refresh()
				End If

				sb.Dispose()
				g.Dispose()

			Case "lst"
				CBList.Visible = True
				TBNum.Enabled = True
				Label1.Text = "[リスト] : 下のリストより選択"
				MakeList(chml(seli, 5))
			Case "crd"
				PnNum.Visible = True
				TBNum.Enabled = True
				Label1.Text = "[座標]"
				nuiminv = CInt(chml(seli, 5))
				nuimaxv = CInt(chml(seli, 6))
				TBNum.Text = chmv(seli)
				' With range 0 to 320 and value 80, the bar is drawn at (80 - 0) * 100 / 320 = 25
				' percent.
				DrawNumBar(CInt((CInt(chmv(seli)) - nuiminv) * 100 / (nuimaxv - nuiminv)))
		End Select

	End Sub

	Private mkli As Integer

	''' <summary>
	''' Finds the first strlist entry that starts with the keyword. Field 2 of that entry is the
	''' item count, followed by pairs: the stored value in field 2 + 2k - 1 and the shown text in
	''' field 2 + 2k. mkli keeps the matching index for CBList_SelectedIndexChanged, or -1 if
	''' nothing matched.
	''' </summary>
	Private Sub MakeList(ByVal keywd As String)

		CBList.Items.Clear()

		For mkli = 0 To LIST_MAX
			If keywd = Mid(strlist(mkli), 1, keywd.Length) Then
				Dim itemcnt As Integer

				itemcnt = CInt(GetDiv(strlist(mkli), 2))

				Dim sel As Integer

				For sel = 1 To itemcnt
					' For a count of 2, fields 3/4 form the first pair and fields 5/6 the second;
					' the pair whose value equals chmv is shown as already chosen.
					CBList.Items.Add(GetDiv(strlist(mkli), 2 + sel * 2))
					If chmv(seli) = GetDiv(strlist(mkli), 2 + sel * 2 - 1) Then
						CBList.Text = GetDiv(strlist(mkli), 2 + sel * 2)
					End If
				Next

				Exit Sub

			End If
		Next

		mkli = -1

	End Sub

	Private Sub PBNum_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBNum.MouseMove
		' マウスをクリックして移動した場合
		If e.Button = MouseButtons.Left Then
			Select Case chml(seli, 0)
				Case "nui", "ang", "crd"
					' X is mapped linearly across the box: width 200, range 0 to 100, X = 50 gives
					' 25. Dragging past either edge is clamped to the range ends.
					If CInt((e.X * (nuimaxv - nuiminv)) / PBNum.Width + nuiminv) < nuiminv Then
						TBNum.Text = CStr(nuiminv)
					ElseIf CInt((e.X * (nuimaxv - nuiminv)) / PBNum.Width + nuiminv) > nuimaxv Then
						TBNum.Text = CStr(nuimaxv)
					Else
						TBNum.Text = CStr(CInt((e.X * (nuimaxv - nuiminv)) / PBNum.Width + nuiminv))
					End If
				Case "nud"
					If (e.X * (nudmaxv - nudminv)) / PBNum.Width + nudminv < nudminv Then
						TBNum.Text = CStr(nudminv)
					ElseIf (e.X * (nudmaxv - nudminv)) / PBNum.Width + nudminv > nudmaxv Then
						TBNum.Text = CStr(nudmaxv)
					Else
						' Decimal values are rounded to two places before being shown.
						TBNum.Text = CStr(Math.Round((e.X * (nudmaxv - nudminv)) / PBNum.Width + nudminv, 2))
					End If
			End Select
		End If
	End Sub

	''' <summary>
	''' Setting TBNum.Text from a drag also lands here, so chmv and the bar follow both typing and
	''' dragging. Text that fails to convert leaves chmv as it was and draws the bar at the row's
	''' default from chml column 4.
	''' </summary>
	Private Sub TBNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBNum.TextChanged
		Try
			Select Case chml(seli, 0)
				Case "nui", "ang", "crd"
					chmv(seli) = CStr(CInt(TBNum.Text))

					If CInt(chmv(seli)) < nuiminv Then chmv(seli) = CStr(nuiminv)
					If CInt(chmv(seli)) > nuimaxv Then chmv(seli) = CStr(nuimaxv)

					DrawNumBar(CInt((CInt(chmv(seli)) - nuiminv) * 100 / (nuimaxv - nuiminv)))
				Case "nud"
					chmv(seli) = CStr(CDbl(TBNum.Text))

					If CDbl(chmv(seli)) < nudminv Then chmv(seli) = CStr(nudminv)
					If CDbl(chmv(seli)) > nudmaxv Then chmv(seli) = CStr(nudmaxv)

					DrawNumBar(CInt((CDbl(chmv(seli)) - nudminv) * 100 / (nudmaxv - nudminv)))
			End Select
		Catch ex As Exception
			Select Case chml(seli, 0)
				Case "nui", "ang", "crd"
					DrawNumBar(CInt((CInt(chml(seli, 4)) - nuiminv) * 100 / (nuimaxv - nuiminv)))
				Case "nud"
					DrawNumBar(CInt((CDbl(chml(seli, 4)) - nudminv) * 100 / (nudmaxv - nudminv)))
			End Select
		End Try
	End Sub

	Private Sub CBList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBList.SelectedIndexChanged
		If CBList.SelectedIndex <> -1 And mkli <> -1 Then
			' Selection index 0 maps to field 3, the stored value of the first pair written by
			' MakeList.
			chmv(seli) = GetDiv(strlist(mkli), 2 + (CBList.SelectedIndex + 1) * 2 - 1)
		End If
	End Sub

	''' <summary>
	''' Switching tabs hides every value editor, because the selected row no longer applies.
	''' </summary>
	Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
		PnNum.Visible = False
		TBStr.Visible = False
		TBNum.Enabled = False
		CBList.Visible = False
		Label1.Text = ""
	End Sub

	Private Sub ListBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBox1.DrawItem

		Dim sb As Brush = Nothing
		Dim p As Pen = Nothing

		e.DrawBackground()

		If e.Index <> -1 Then
			' A "---" row is drawn as a grey separator line instead of text.
			If chml(e.Index, 0) = "---" Then
				p = New Pen(Color.FromArgb(128, 128, 128))

				e.Graphics.DrawLine(p, e.Bounds.X, CInt(e.Bounds.Y + e.Bounds.Height / 2), e.Bounds.X + e.Bounds.Width, CInt(e.Bounds.Y + e.Bounds.Height / 2))
				e.DrawFocusRectangle()

				p.Dispose()
			Else

				' Unselected rows use black text; selected rows use ComboBox1's back colour so the
				' text stands out against the highlight.
				If (e.State And DrawItemState.Selected) <> DrawItemState.Selected Then
					sb = New SolidBrush(Color.FromArgb(0, 0, 0))
				Else
					sb = New SolidBrush(ComboBox1.BackColor)
				End If

				e.Graphics.DrawString(CType(sender, ListBox).Items(e.Index).ToString, e.Font, sb, e.Bounds.X, e.Bounds.Y)
				e.DrawFocusRectangle()

				sb.Dispose()

			End If
		End If

	End Sub

	Private Sub MenuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNew.Click
		' Only Yes goes on; every value is reset to its default from chml column 4 and the map is
		' cleared.
		If MsgBox("現在編集中のｽﾃｰｼﾞは破棄されてしまいますが、よろしいですか？", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then

			Dim sel As Integer

			For sel = 0 To LIST_MAX
				chmv(sel) = chml(sel, 4)
			Next

			ResetMap()

			TabControl1.SelectedIndex = 0
		End If
	End Sub

	Private Sub TBStr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBStr.TextChanged
		' String values are stored exactly as typed, with no checking.
		chmv(seli) = TBStr.Text
	End Sub

	''' <summary>
	''' End stops the program at once, without the normal form closing events.
	''' </summary>
	Private Sub MenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExit.Click
		End
	End Sub
End Class
