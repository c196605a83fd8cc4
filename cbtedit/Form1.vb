' Runs a Windows Forms editor whose startup form edits a value table chmv indexed by list, slot
' and item, with each item's type, range and default read from the descriptor table chml. Picking
' a tab sets lbi, picking a list row sets seli and shows the matching editor (number bar, text
' box, colour dialog or choice list), and every editor writes straight back into chmv(lbi, gseli,
' seli). On the second list, ComboBox1 chooses one of ten slots (gseli), and guse marks each slot
' enabled or disabled. Eight 15×15 frame bitmaps and the 30×120 strip ppic come from files, the
' clipboard or an older image layout. Previews are drawn into private backing bitmaps and then
' shown with Refresh, while saving, loading and test runs go through SaveChara, LoadChara and an
' executable in the startup folder.
Imports System.IO

Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Range of the item being edited, set by LB_SelectIndexChanged and read by the number text
    ''' box, the bar drag and the bar drawing. The integer pair serves "nui", "ang" and "crd"; the
    ''' double pair serves "nud".
    ''' </summary>
    Dim nuimaxv, nuiminv As Integer, nudmaxv, nudminv As Double
    ''' <summary>
    ''' seli is the row selected in the current list and lbi is the list that belongs to the active
    ''' tab. Together with gseli they address every chmv read and write on this form.
    ''' </summary>
    Dim seli As Integer = 0, lbi As Integer
    ''' <summary>
    ''' Backing bitmaps for PBNum and PBPrev. Code draws into these rather than onto the controls
    ''' and then calls Refresh, so the images persist across repaints.
    ''' </summary>
    Dim pbnumb, pbprevb As Bitmap
    ''' <summary>
    ''' True while the user is sampling a transparency colour from a frame picture box. In this mode
    ''' the frame buttons are disabled and clicks pick a colour instead of selecting a frame.
    ''' </summary>
    Dim GetTrpCMode As Boolean = False
    ''' <summary>
    ''' Index into strlist of the list MakeList found, or -1 when none was found.
    ''' CBList_SelectedIndexChanged reads it, so it must stay valid while CBList is showing.
    ''' </summary>
    Dim mkli As Integer

    ''' <summary>
    ''' Entry point. It runs the message loop on an STA thread, which the common dialogs and the
    ''' clipboard need.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        If cbteditf.CommForm1 Is Nothing Then
            ' Only the first instance is stored in the shared CommForm1 reference. Later code
            ' reaches menus such as MenuShowSt through it.
            cbteditf.CommForm1 = Me
        End If

    End Sub

    ''' <summary>
    ''' Shows the editor version and the list-file version taken from the shared ver and listver
    ''' values.
    ''' </summary>
    Private Sub MenuVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVer.Click
        MsgBox("chibitank chara editor " & ver & vbCrLf & _
            "Copyright(c) 2004 Talvizo Zalmelia" & vbCrLf & vbCrLf & _
            "cbtchedlist ver : " & listver, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Sets up the backing bitmaps, the control arrays and the shared event handlers, and fills the
    ''' slot combo box. It then loads list.cbl and conv.cbl from the startup folder.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The bitmap is sized to the control at load time, so PBNum and PBPrev must already have
        ' their final sizes here.
        pbnumb = New Bitmap(PBNum.Width, PBNum.Height)
        PBNum.Image = pbnumb
        pbprevb = New Bitmap(PBPrev.Width, PBPrev.Height)
        PBPrev.Image = pbprevb
        ' Image strip of 30×120 pixels, cleared to white. Frame edits write 15×15 cells at rows
        ' ppicf*15, so frames 0 to 7 cover all 120 rows.
        ppic = New Bitmap(30, 120)
        Dim g As Graphics = Graphics.FromImage(ppic)
        g.Clear(Color.White)
        g.Dispose()

        Dim i As Integer

        ' Control arrays let the handlers pick the list and caption box with lbi instead of
        ' branching on the control.
        LB(0) = ListBox1
        LB(1) = ListBox2
        TB(0) = TextBox1
        TB(1) = TextBox2

        ' The order here sets each frame index, and PBCh_MouseDown maps the control names to the
        ' same indices 0 to 7.
        PBCh(0) = PBChPLN1
        PBCh(1) = PBChPLN2
        PBCh(2) = PBChPLA1
        PBCh(3) = PBChPLA2
        PBCh(4) = PBChPRN1
        PBCh(5) = PBChPRN2
        PBCh(6) = PBChPRA1
        PBCh(7) = PBChPRA2

        ' Each frame box shows its own 15×15 bitmap and shares one set of mouse handlers, which
        ' tell the boxes apart by sender or by ppicf.
        For i = 0 To 7
            ppicp(i) = New Bitmap(15, 15)
            PBCh(i).Image = ppicp(i)
            AddHandler PBCh(i).MouseDown, New MouseEventHandler(AddressOf PBCh_MouseDown)
            AddHandler PBCh(i).MouseMove, New MouseEventHandler(AddressOf PBCh_MouseMove)
            AddHandler PBCh(i).MouseUp, New MouseEventHandler(AddressOf PBCh_MouseUp)

        Next

        ' Both lists use the same selection and owner-draw handlers, which work on lbi rather than
        ' on the sender's identity.
        For i = 0 To 1
            AddHandler LB(i).SelectedIndexChanged, New System.EventHandler(AddressOf LB_SelectIndexChanged)
            AddHandler LB(i).DrawItem, New DrawItemEventHandler(AddressOf LB_DrawItem)
        Next

        ' Ten slots are created, all disabled. Setting SelectedIndex to 0 fires
        ' ComboBox1_SelectedIndexChanged before the list files are loaded, and that handler takes
        ' the disabled path.
        For i = 0 To 9
            guse(i) = False
            ComboBox1.Items.Add("砲塔 [ " & i & " ] - 無効")
        Next
        ComboBox1.SelectedIndex = 0
        ' The descriptor and choice-list data must load before any list row is selected, because
        ' every editor path reads chml.
        LoadList(Application.StartupPath & "\list.cbl")
        LoadConv(Application.StartupPath & "\conv.cbl")

        Label1.Text = ""

        'メニューコマンドのバージョン情報用のデータを書く
        CommForm1.Text = "chibitank chara editor " & ver


    End Sub

    ''' <summary>
    ''' End stops the process at once, without raising the form's closing events.
    ''' </summary>
    Private Sub MenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExit.Click
        End
    End Sub

    ''' <summary>
    ''' Redraws the value bar and the preview. per is a percentage of the bar width: with per = 50
    ''' on a 100-pixel PBNum, the blue part is 50 pixels wide. The preview depends on the type code
    ''' of the selected item.
    ''' </summary>
    Private Sub DrawNumBar(ByVal per As Integer)

        Dim gbrush As New SolidBrush(Color.White)
        Dim rpen As New Pen(Color.FromArgb(&HFF, 0, 0))
        Dim g As Graphics = Graphics.FromImage(pbnumb)
        Dim g2 As Graphics = Graphics.FromImage(pbprevb)
        Dim i, j As Integer
        ' Preview pixels equal to this transparency colour are skipped. The comparison is on
        ' ToArgb, so alpha must match as well.
        Dim trc As Color = PBSelTrpColor.BackColor
        Dim x, y As Integer

        ' Any failure inside the drawing shows a message, and the Finally block still refreshes
        ' the controls and frees both Graphics objects.
        Try
            'x,y座標欄の数値用の バー描画
            g.FillRectangle(gbrush, New Rectangle(0, 0, PBNum.Width, PBNum.Height))
            g2.FillRectangle(gbrush, New Rectangle(0, 0, PBPrev.Width, PBPrev.Height))
            gbrush.Color = Color.FromArgb(0, 0, &HFF)
            ' Integer arithmetic runs in Double here, so the rounding happens only in CInt.
            g.FillRectangle(gbrush, New Rectangle(0, 0, CInt(per * PBNum.Width / 100), PBNum.Height))

            ' Only the "ang" and "crd" item types get a preview; every other type leaves the
            ' preview plain white.
            Select Case chml(lbi, seli, 0)
                Case "ang"
                    ' Draws a circle inset from the preview edges. The following line draws a
                    ' radius from the centre at the stored angle in degrees, using 3.14 as pi.
                    g2.DrawEllipse(rpen, New RectangleF(2, 2, PBPrev.Width - 7, PBPrev.Height - 7))
                    ' Screen Y grows downward, so positive angles turn clockwise: 90 points
                    ' straight down, 0 points right.
                    g2.DrawLine(rpen, CInt(PBPrev.Width / 2 - 1), CInt(PBPrev.Height / 2 - 1), CInt(PBPrev.Width / 2 - 1 + Math.Cos(CInt(chmv(lbi, gseli, seli)) * (3.14 / 180)) * ((PBPrev.Width / 2) - 4)), CInt(PBPrev.Height / 2 - 1 + Math.Sin(CInt(chmv(lbi, gseli, seli)) * (3.14 / 180)) * ((PBPrev.Height / 2) - 4)))

                ' For a coordinate item, chml field 2 holds a label such as "x(1)". The first
                ' character tells which axis is being edited, and the third character is the digit
                ' that finds the partner axis and the frame.
                Case "crd"
                    'x,y座標の場合 円で指定された大きさ内を描画
                    i = CInt(Mid$(chml(lbi, seli, 2), 3, 1))
                    ' Whichever axis is being edited comes from the selected row, and the other
                    ' axis is looked up through GetV in the same slot.
                    Select Case Microsoft.VisualBasic.Left$(chml(lbi, seli, 2), 1)
                        Case "x"
                            x = CInt(chmv(lbi, gseli, seli))
                            y = CInt(chmv(lbi, gseli, GetV("y(" & i.ToString & ")", lbi)))
                        Case "y"
                            y = CInt(chmv(lbi, gseli, seli))
                            x = CInt(chmv(lbi, gseli, GetV("x(" & i.ToString & ")", lbi)))
                    End Select

                    ' The radius comes from the slot's "length" item and is drawn as the circle
                    ' around the point.
                    Dim r As Integer = chmv(lbi, gseli, GetV("length", lbi))

                    ' Copies the frame into the preview at offset (15, 15), skipping
                    ' transparency-coloured pixels so the white background shows through.
                    For i = 0 To 14
                        For j = 0 To 14
                            ' Frame index 3 + digit: "x(1)" or "y(1)" selects frame 4, the same
                            ' frame GFstPrev draws.
                            Dim c As Color = ppicp(3 + CInt(Mid$(chml(lbi, seli, 2), 3, 1))).GetPixel(j, i)

                            If c.ToArgb <> trc.ToArgb Then
                                pbprevb.SetPixel(j + 15, i + 15, ppicp(3 + CInt(Mid$(chml(lbi, seli, 2), 3, 1))).GetPixel(j, i))
                            End If
                        Next
                    Next
                    ' Crosshair and circle are drawn in frame coordinates shifted by the 15-pixel
                    ' offset, so (0, 0) is the frame's top-left pixel.
                    rpen.Color = Color.Red
                    g2.DrawLine(rpen, 15 + x, 0, 15 + x, 45)
                    g2.DrawLine(rpen, 0, 15 + y, 45, 15 + y)
                    g2.DrawEllipse(rpen, 15 + x - r, 15 + y - r, r * 2, r * 2)

            End Select

            ' These objects are disposed only on the success path; the Finally block frees just
            ' the Graphics objects.
            rpen.Dispose()
            gbrush.Dispose()

        Catch ex As Exception
            ' Err.Description is the Visual Basic view of the caught exception's message.
            MsgBox("ｸﾞﾗﾌ描画時にｴﾗｰが発生しました。" & vbCrLf & Err.Description, MsgBoxStyle.Exclamation)
        Finally
            ' The refresh runs whether or not drawing failed, so the controls always show the
            ' current backing bitmaps.
            PBNum.Refresh()
            PBPrev.Refresh()
            g.Dispose()
            g2.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Parses the typed number into the current item, clamps it to the item's range, and redraws
    ''' the bar as a percentage. Example: range 0–60 with 30 typed gives a bar at 50.
    ''' </summary>
    Private Sub TBNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBNum.TextChanged
        Try

            Select Case chml(lbi, seli, 0)
                ' Angle and coordinate items share the integer range fields with "nui".
                Case "nui", "ang", "crd"
                    'チャート[lbi]から現在選択している項目[seli]を取り出し
                    'テキストボックスの内容を変数に放り込みつつ
                    chmv(lbi, gseli, seli) = CInt(TBNum.Text)
                    '規定内を越えた場合
                    If CInt(chmv(lbi, gseli, seli)) < nuiminv Then
                        ' Clamping writes the limit back into chmv but not into the text box, so
                        ' the box can show a value outside the range while the stored value stays
                        ' inside it.
                        chmv(lbi, gseli, seli) = nuiminv
                    End If
                    ' The maximum is checked after the minimum, so a range with min greater than
                    ' max ends at max.
                    If CInt(chmv(lbi, gseli, seli)) > nuimaxv Then
                        chmv(lbi, gseli, seli) = nuimaxv
                    End If
                    'バー描画
                    DrawNumBar(CInt(((CInt(chmv(lbi, gseli, seli)) - nuiminv) * 100) / (nuimaxv - nuiminv)))

                ' Same flow for decimal items, using the double range fields.
                Case "nud"
                    'チャート[lbi]から現在選択している項目[seli]を取り出し
                    'テキストボックスの内容を変数に放り込みつつ
                    chmv(lbi, gseli, seli) = CDbl(TBNum.Text)
                    '規定内を越えた場合
                    If CDbl(chmv(lbi, gseli, seli)) < nudminv Then
                        ' A clamped decimal is stored as the limit, just as integers are.
                        chmv(lbi, gseli, seli) = nudminv
                    End If
                    ' Upper limit for decimal items; the same min-then-max order applies.
                    If CDbl(chmv(lbi, gseli, seli)) > nudmaxv Then
                        chmv(lbi, gseli, seli) = nudmaxv
                    End If
                    'バー描画
                    DrawNumBar(CInt(((CDbl(chmv(lbi, gseli, seli)) - nudminv) * 100) / (nudmaxv - nudminv)))
            End Select

        Catch ex As Exception
            ' When the text does not parse, the bar is drawn at the item's default from chml field
            ' 4, and whatever chmv already holds is left unchanged.
            Select Case chml(lbi, seli, 0)
                Case "nui", "ang", "crd"
                    ' Default value mapped onto the integer range for the bar.
                    DrawNumBar(CInt(((CInt(chml(lbi, seli, 4)) - nuiminv) * 100) / (nuimaxv - nuiminv)))
                Case "nud"
                    DrawNumBar(CInt(((CDbl(chml(lbi, seli, 4)) - nudminv) * 100) / (nudmaxv - nudminv)))
            End Select
            ' Leaves before anything else can run on the failed value.
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Dragging with the left button maps the pointer X onto the range. Example: width 100, range
    ''' 0–60, X = 50 gives 30. Setting TBNum.Text then runs TBNum_TextChanged, which stores the
    ''' value and redraws the bar.
    ''' </summary>
    Private Sub PBNum_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBNum.MouseMove

        ' Only a drag with the left button changes the value.
        If e.Button = MouseButtons.Left Then
            Select Case chml(lbi, seli, 0)

                ' Each branch clamps the value to the range first, so dragging past either edge
                ' gives the limit.
                Case "nui", "ang", "crd"
                    ' CInt rounds half to even, so a pointer exactly between two values can round
                    ' either way.
                    If CInt(e.X * (nuimaxv - nuiminv) / PBNum.Width + nuiminv) < nuiminv Then
                        TBNum.Text = nuiminv
                    ElseIf CInt(e.X * (nuimaxv - nuiminv) / PBNum.Width + nuiminv) > nuimaxv Then
                        TBNum.Text = nuimaxv
                    Else
                        ' Value inside the range, so the rounded result goes to the text box.
                        TBNum.Text = CInt(e.X * (nuimaxv - nuiminv) / PBNum.Width + nuiminv)
                    End If

                ' Decimal items follow the same mapping without integer rounding.
                Case "nud"
                    If (e.X * (nudmaxv - nudminv) / PBNum.Width) + nudminv < nudminv Then
                        TBNum.Text = nudminv
                    ElseIf (e.X * (nudmaxv - nudminv) / PBNum.Width) + nudminv > nudmaxv Then
                        TBNum.Text = nudmaxv
                    Else
                        ' Decimal values are rounded to two places before they go into the text
                        ' box.
                        TBNum.Text = Math.Round((e.X * (nudmaxv - nudminv) / PBNum.Width) + nudminv, 2)
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Text items are stored as typed, with no checks; the character rule appears only in Label1.
    ''' </summary>
    Private Sub TBStr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBStr.TextChanged
        ' Stored in the current list, slot and item.
        chmv(lbi, gseli, seli) = TBStr.Text
    End Sub

    ''' <summary>
    ''' A click sets the value at once by running the same code as a drag.
    ''' </summary>
    Private Sub PBNum_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBNum.MouseDown
        ' The click position is handled exactly like a drag.
        PBNum_MouseMove(sender, e)
    End Sub

    ''' <summary>
    ''' Clears the preview, derives lbi from the tab index, and hides every editor panel. Tab 1
    ''' starts the frame animation; the list for lbi 1 also resets the slot selection and redraws
    ''' the slot preview.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        ' The check guards against a tab change that fires before Form1_Load has created the
        ' backing bitmap.
        If Not (pbprevb Is Nothing) Then
            Dim g2 As Graphics = Graphics.FromImage(pbprevb)
            Dim gbrush As New SolidBrush(Color.White)

            g2.FillRectangle(gbrush, New Rectangle(0, 0, PBPrev.Width, PBPrev.Height))
            gbrush.Dispose()
            g2.Dispose()
            PBPrev.Refresh()
        End If

        ' CInt rounds half to even: tab 0 gives 0, tab 1 gives CInt(0.5) = 0, and tab 2 gives 1.
        lbi = CInt(TabControl1.SelectedIndex / 2)
        ' Lists other than lbi 1 always read and write slot 0.
        gseli = 0
        Label1.Text = ""

        ' Hiding the editors forces a fresh row selection before any value can be edited on the
        ' new tab.
        PnNum.Visible = False
        TBStr.Visible = False
        CBList.Visible = False
        MenuTrCopy.Enabled = False
        MenuShowSt.Enabled = False
        'タイマーの使用/不使用
        If TabControl1.SelectedIndex = 1 Then
            ' Only tab 1 runs the timer, so the animation never draws over another tab's preview.
            Timer1.Enabled = True
        Else
            ' Other tabs stop the timer.
            Timer1.Enabled = False
            ' List 0 needs no more setup beyond the reset above.
            If lbi = 0 Then

            Else
                ' A list with no selection gives -1, so this falls back to row 0.
                seli = Math.Max(LB(1).SelectedIndex, 0)
                ' Setting index 0 fires ComboBox1_SelectedIndexChanged only if the selection
                ' actually changes.
                If ComboBox1.Items.Count <> 0 Then
                    ComboBox1.SelectedIndex = 0
                End If
                'リストボックス2を全部じゃなくする
                LB(1).Enabled = guse(0)
                'ボタンの文字を切り替える
                If guse(0) Then
                    ' The button label shows the action a click will take.
                    BtGun.Text = "この砲塔を無効にする(&U)"
                    MenuTrCopy.Enabled = True
                    CommForm1.MenuShowSt.Enabled = True
                    ' Draws the slot preview; GFstPrev itself returns unless lbi is 1.
                    GFstPrev()
                Else
                    BtGun.Text = "この砲塔を有効にする(&U)"
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows the editor that matches the selected row's type code in chml field 0, loads the
    ''' current value from chmv(lbi, gseli, seli), and sets the range fields that the number
    ''' handlers use.
    ''' </summary>
    Private Sub LB_SelectIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim li As ListBox = CType(sender, ListBox)

        ' A separator or empty selection gives seli a value that the Select below must still index
        ' with, including -1 when nothing is selected.
        seli = li.SelectedIndex
        ' chml field 3 holds the row's caption text.
        TB(lbi).Text = chml(lbi, seli, 3)
        PnNum.Visible = False
        TBStr.Visible = False
        TBNum.Enabled = False
        CBList.Visible = False

        ' Type codes: "---" separator, "nui" integer, "ang" angle, "nud" decimal, "str" text,
        ' "clr" colour, "lst" choice list, "crd" coordinate. Fields 5 and 6 hold min and max, or
        ' the list key for "lst".
        Select Case chml(lbi, seli, 0)

            Case "---"
                'ラベルの部分のテキストを消す
                Label1.Text = ""

            ' Ranges come from fields 5 and 6 and are kept until another row replaces them.
            Case "nui", "ang"
                'リストの中の整数用の設定を回す
                PnNum.Visible = True
                TBNum.Enabled = True
                Label1.Text = "[整数] : 範囲 ( " & chml(lbi, seli, 5) & " - " & chml(lbi, seli, 6) & " )"
                ' Ranges must be set before TBNum.Text is assigned, because that assignment runs
                ' TBNum_TextChanged, which clamps with these fields.
                nuiminv = CInt(chml(lbi, seli, 5))
                nuimaxv = CInt(chml(lbi, seli, 6))
                TBNum.Text = chmv(lbi, gseli, seli)

            ' Decimal rows use the double range fields.
            Case "nud"
                'リストの中の小数用の設定を回す
                PnNum.Visible = True
                TBNum.Enabled = True
                Label1.Text = "[小数] : 範囲 ( " & chml(lbi, seli, 5) & " - " & chml(lbi, seli, 6) & " )"
                ' Set before the text assignment below, for the same reason as the integer case.
                nudminv = CDbl(chml(lbi, seli, 5))
                nudmaxv = CDbl(chml(lbi, seli, 6))
                TBNum.Text = chmv(lbi, gseli, seli)
            ' Text rows show the free-text box only.
            Case "str"
                'テキストボックス 表示
                TBStr.Visible = True
                'ラベルの部分のテキストを変える
                Label1.Text = "[文字列] : 半角英数字・記号( + - / _ . ! ? : )"
                TBStr.Text = chmv(lbi, gseli, seli)
            ' Colour rows show the stored colour in the bar and open a colour dialog at once. A
            ' confirmed choice is stored as a VB RGB value.
            Case "clr"

                ' The dialog is created on every selection of a colour row, so just selecting the
                ' row prompts the user.
                Dim clrd As New ColorDialog
                Dim g As Graphics = Graphics.FromImage(pbnumb)
                ' An RGB value holds red in its lowest byte. Read as ARGB, it comes out with red
                ' and blue swapped and alpha 0; the next step corrects both.
                Dim gbrush As New SolidBrush(Color.FromArgb(chmv(lbi, gseli, seli)))

                PnNum.Visible = True
                TBStr.Visible = False
                TBNum.Enabled = False
                ' Example: RGB(255, 0, 0) = 255 reads as blue 255 with alpha 0, and swapping R and
                ' B gives opaque red.
                gbrush.Color = Color.FromArgb(&HFF, gbrush.Color.B, gbrush.Color.G, gbrush.Color.R)
                Label1.Text = "[色]"
                ' The text box shows the raw stored number, not a colour name.
                TBNum.Text = chmv(lbi, gseli, seli)
                ' The dialog opens on the current colour.
                clrd.Color = gbrush.Color
                g.FillRectangle(gbrush, New Rectangle(0, 0, PBNum.Width, PBNum.Height))
                PBNum.Refresh()
                ' Cancel leaves chmv and the bar unchanged.
                If clrd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Forced opaque so the brush fills solidly.
                    clrd.Color = Color.FromArgb(&HFF, clrd.Color)
                    gbrush.Color = clrd.Color
                    ' Stored back in RGB byte order, the same layout the swap above reads.
                    chmv(lbi, gseli, seli) = RGB(clrd.Color.R, clrd.Color.G, clrd.Color.B)
                    TBNum.Text = chmv(lbi, gseli, seli)
                    g.FillRectangle(gbrush, New Rectangle(0, 0, PBNum.Width, PBNum.Height))
                    PBNum.Refresh()
                End If
                gbrush.Dispose()
                g.Dispose()

            ' Choice-list rows fill CBList from the strlist entry named in field 5.
            Case "lst"

                CBList.Visible = True
                TBNum.Enabled = True
                Label1.Text = "[リスト] : 下のリストより選択"
                ' MakeList also preselects the entry that matches the stored value.
                MakeList(chml(lbi, seli, 5))

            ' Coordinate rows use the integer range fields and draw the crosshair preview at once.
            Case "crd"
                'リストの中の座標用の設定を回す
                PnNum.Visible = True
                TBNum.Enabled = True
                Label1.Text = "[座標]"
                ' Set before the text assignment so that TBNum_TextChanged clamps against this
                ' row's range.
                nuiminv = CInt(chml(lbi, seli, 5))
                nuimaxv = CInt(chml(lbi, seli, 6))
                TBNum.Text = chmv(lbi, gseli, seli)
                '座標用のバー描画
                DrawNumBar(CInt(((CInt(chmv(lbi, gseli, seli)) - nuiminv) * 100) / (nuimaxv - nuiminv)))


        End Select

    End Sub

    ''' <summary>
    ''' Switches the slot for list 1, updates the copy menus and the enable button to match that
    ''' slot's guse flag, and hides the editors so no stale editor writes into the new slot.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' From here on every chmv access on this form targets the new slot.
        gseli = ComboBox1.SelectedIndex


        MenuTrCopy.Text = "砲塔[" & gseli.ToString & "]の..."
        ' Copying and listing only make sense for enabled slots.
        MenuTrCopy.Enabled = guse(gseli)
        ' Goes through the shared CommForm1 reference to the menu.
        CommForm1.MenuShowSt.Enabled = guse(gseli)

        'され選択してるやつ

        If guse(gseli) Then
            ' Label for the action that disables the slot.
            BtGun.Text = "この砲塔を無効にする(&U)"
            LB(1).Enabled = True
            ' A list with no selection gives -1, so this falls back to item 0 for the menu
            ' caption.
            MenuTrCOne.Text = "「" + LB(1).Items(Math.Max(LB(1).SelectedIndex, 0)) + "」をｺﾋﾟｰ(&O)..."
            ' Redraws the slot preview; it returns unless lbi is 1.
            GFstPrev()
        Else
            BtGun.Text = "この砲塔を有効にする(&U)"
            LB(1).Enabled = False
            Label1.Text = ""

        End If

        ' Editors are hidden because seli may point at a row whose editor was built for the
        ' previous slot.
        PnNum.Visible = False
        TBStr.Visible = False
        TB(1).Text = ""
        CBList.Visible = False

    End Sub

    ''' <summary>
    ''' Toggles the current slot's guse flag and its combo text, then reruns the combo handler so
    ''' the menus and the button text follow.
    ''' </summary>
    Private Sub BtGun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGun.Click

        ' The current slot's flag decides which way the toggle goes.
        If guse(gseli) Then

            ' Disabling keeps the slot's values in chmv; only the flag and the display change.
            guse(gseli) = False
            ComboBox1.Items.Item(gseli) = "砲塔 [ " & gseli & " ] - 無効"
            ' Windows raises SelectedIndexChanged when the selected item is replaced; Mono doesn't.
            ComboBox1_SelectedIndexChanged(ComboBox1, e)
            LB(1).Enabled = False
            PnNum.Visible = False
            TBStr.Visible = False
            Label1.Text = ""
            TB(1).Text = ""
            CBList.Visible = False

        Else

            ' Enabling keeps whatever values the slot already held.
            guse(gseli) = True
            ComboBox1.Items.Item(gseli) = "砲塔 [ " & gseli & " ] - 有効"
            ComboBox1_SelectedIndexChanged(ComboBox1, e)
            LB(1).Enabled = True
            ' Setting row 0 runs LB_SelectIndexChanged when the index changes, so row 0's editor
            ' opens.
            LB(1).SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Owner-draws the slot combo box so disabled slots are grey and enabled ones black.
    ''' </summary>
    Private Sub ComboBox1_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox1.DrawItem
        Dim brush As Brush = Nothing

        ' The background is drawn first, including the highlight for a selected row.
        e.DrawBackground()

        ' Index -1 means an empty edit area, so nothing is drawn.
        If e.Index <> -1 Then
            ' Selected rows use the combo's back colour for the text so it contrasts with the
            ' highlight.
            If (e.State And DrawItemState.Selected) <> DrawItemState.Selected Then
                'プルダウンが展開されていない時

                If guse(e.Index) = False Then
                    '無効の時
                    brush = New SolidBrush(Color.FromArgb(160, 160, 160))
                Else
                    '有効の時
                    brush = New SolidBrush(Color.FromArgb(0, 0, 0))
                End If

            Else
                'プルダウンが展開されている時
                brush = New SolidBrush(ComboBox1.BackColor)

            End If

            ' Text is drawn at the item's top-left with no extra padding.
            e.Graphics.DrawString(CType(sender, ComboBox).Items(e.Index).ToString, e.Font, brush, e.Bounds.X, e.Bounds.Y)
            e.DrawFocusRectangle()
            ' The brush is created fresh for each item, so it is freed here.
            brush.Dispose()
        End If


    End Sub

    ''' <summary>
    ''' Imports an image in the older 30×120 layout. The user chooses a transparency colour not used
    ''' in the left 15 columns, then left-half pixels that are white in both halves become that
    ''' colour.
    ''' </summary>
    Private Sub BtFromBCbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFromBCbt.Click

        Dim ofd As New OpenFileDialog
        Dim ccd As New ColorDialog
        Dim x, y As Integer

        Try

            '開くファイルの種類を設定
            ofd.Filter = FILTER_BMP & "|" & FILTER_ALL


            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then


                ' The file is opened only to read its size and then disposed, so it is not locked
                ' while the dialogs are open.
                Dim oldpic As Image = Image.FromFile(ofd.FileName)
                Dim oldsize As Size = oldpic.Size
                oldpic.Dispose()
                ' Any size other than 30×120 is rejected before the colour prompt.
                If (oldsize.Width <> 30) Or (oldsize.Height <> 120) Then
                    MsgBox("30*120の画像を指定して下さい。", MsgBoxStyle.Exclamation)
                    Exit Sub
                Else
                    ' Tells the user the image uses the older layout and that a transparency
                    ' colour is needed.
                    MsgBox("古いﾊﾞｰｼﾞｮﾝ用のｷｬﾗ画像です。" & vbCrLf & "ｷｬﾗ画像に使用する透過色を設定して下さい。", MsgBoxStyle.Information)
' Jump target used to ask again when the chosen colour is already in the image.
PCOnPC:
                    ' The dialog opens on the current transparency colour.
                    ccd.Color = PBSelTrpColor.BackColor
                    ' Cancel abandons the import and leaves ppic unchanged.
                    If ccd.ShowDialog <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    Else

                        ' A copy, so the file is let go and a palette image can take SetPixel.
                        oldpic = Image.FromFile(ofd.FileName)
                        ' ppic is replaced by a fresh copy on each try, so a retry after GoTo
                        ' starts from the original pixels.
                        ppic = New Bitmap(oldpic)
                        oldpic.Dispose()

                        ' Checks only columns 0–14 for the chosen colour, since those become the
                        ' frames.
                        For y = 0 To 119
                            For x = 0 To 14
                                '画像内に透過色と同じ色があった場合(色を変えるまでやり直し)
                                If ppic.GetPixel(x, y).ToArgb = ccd.Color.ToArgb Then
                                    ' Tells the user the chosen colour already appears in the
                                    ' image.
                                    MsgBox("透過色に設定した色はすでに使用されています。" & vbCrLf & "画像に使用されていない色を設定して下さい。", MsgBoxStyle.Exclamation)
                                    ' Goes back to the colour prompt until an unused colour or
                                    ' Cancel.
                                    GoTo PCOnPC
                                End If
                            Next
                        Next

                        ' The accepted colour becomes the editor's transparency colour.
                        PBSelTrpColor.BackColor = ccd.Color

                        ' The right half acts as a mask. Example: a pixel that is white at (3, 10)
                        ' and at (18, 10) becomes the transparency colour, while a white pixel
                        ' whose partner is not white stays white.
                        For y = 0 To 119
                            For x = 0 To 14
                                ' The comparison uses exact ARGB values.
                                If (ppic.GetPixel(x + 15, y).ToArgb = Color.White.ToArgb) And (ppic.GetPixel(x, y).ToArgb = Color.White.ToArgb) Then
                                    ppic.SetPixel(x, y, ccd.Color)
                                End If
                            Next
                        Next
                        ' Rebuilds the frame views from ppic.
                        DrawPPicP()
                    End If
                End If
            End If

        Catch ex As Exception
            ' Covers unreadable files as well as pixel access errors; the Finally block still
            ' disposes both dialogs.
            MsgBox("ｷｬﾗ画像読み取り時にｴﾗｰが発生しました。" & vbCrLf & Err.Description, MsgBoxStyle.Exclamation)

        Finally
            ofd.Dispose()
            ccd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Outside pick mode, selects the frame whose box was clicked and repaints the tab so the
    ''' highlight moves. In pick mode, samples a pixel as the transparency colour.
    ''' </summary>
    Private Sub PBCh_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Only left clicks count.
        If e.Button <> MouseButtons.Left Then
            Exit Sub
        End If

        ' Normal mode selects a frame.
        If Not GetTrpCMode Then
            'マウスを押した所にピックアップ用枠を移動
            Select Case LCase$(CType(sender, PictureBox).Name)
                Case "pbchpln1"
                    ppicf = 0
                Case "pbchpln2"
                    ppicf = 1
                Case "pbchpla1"
                    ppicf = 2
                Case "pbchpla2"
                    ppicf = 3
                Case "pbchprn1"
                    ppicf = 4
                Case "pbchprn2"
                    ppicf = 5
                Case "pbchpra1"
                    ppicf = 6
                Case "pbchpra2"
                    ppicf = 7
            End Select

            ' Repainting the tab runs TabPage2_Paint, which draws the frame highlight.
            TabPage2.Refresh()
        Else

            ' Bounds are checked because frame bitmaps are 15×15 and the pointer can report points
            ' outside the box.
            If (e.X >= 0 And e.X <= 14) And (e.Y >= 0 And e.Y <= 14) Then
                PBSelTrpColor.BackColor = ppicp(ppicf).GetPixel(e.X, e.Y)
                ' Forced opaque so later ToArgb comparisons with the pixels match.
                PBSelTrpColor.BackColor = Color.FromArgb(&HFF, PBSelTrpColor.BackColor)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Draws a 2-pixel blue rectangle around the selected frame box, in the tab's coordinates.
    ''' </summary>
    Private Sub TabPage2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint

        'マウスを押した所にピックアップ用枠を移動
        Dim g As Graphics = TabPage2.CreateGraphics

        ' Blue pen for the highlight.
        Dim rpen As New Pen(Color.FromArgb(0, 0, &HFF))
        rpen.Width = 2

        ' The rectangle uses the box's Location and Size, so it frames the box's outer edge.
        g.DrawRectangle(rpen, New Rectangle(PBCh(ppicf).Location, PBCh(ppicf).Size))
        rpen.Dispose()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Pastes the top-left 15×15 of a clipboard bitmap into the selected frame's cell of ppic.
    ''' </summary>
    Private Sub BtFromCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFromCB.Click

        'クリップボードの形式で取得し、それがビットマップならば	
        'SystemFormsから、Dataform.Bitmap.		

        Dim checkData As IDataObject = Clipboard.GetDataObject()

        'cbpic1 = ClipboardからBitmap形式で取得したものを格納する場所	

        Dim cbpic1 As Image = CType(checkData.GetData(DataFormats.Bitmap), Image)


        ' A clipboard without bitmap data leaves ppic unchanged.
        If cbpic1 IsNot Nothing Then '型が一致してたならば実行	

            ' Draws straight onto the strip image.
            Dim g As Graphics = Graphics.FromImage(ppic)
            ' The source rectangle limits the copy to 15×15 pixels, and the destination row
            ' ppicf*15 is that frame's cell; frame 3, for example, starts at y = 45.
            g.DrawImage(cbpic1, 0, ppicf * 15, New Rectangle(0, 0, 15, 15), GraphicsUnit.Pixel)

            g.Dispose()
            ' Rebuilds the frame views from ppic.
            DrawPPicP()


        End If

    End Sub

    ''' <summary>
    ''' Loads an image file and copies its top-left 15×15 into the selected frame's cell, just as a
    ''' clipboard paste does.
    ''' </summary>
    Private Sub BtFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFromFile.Click

        'ﾌｧｲﾙを開くコモンダイアログのインスタンスを生成
        Dim ofd As New OpenFileDialog

        '開くファイルの種類を設定
        ofd.Filter = FILTER_BMP & "|" & FILTER_ALL

        ' Cancel leaves ppic unchanged.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Writes into the strip at the selected frame's row.
            Dim g As Graphics = Graphics.FromImage(ppic)
            Dim img As Image = Image.FromFile(ofd.FileName)
            ' Larger images are cropped to 15×15; smaller ones only cover part of the cell.
            g.DrawImage(img, 0, ppicf * 15, New Rectangle(0, 0, 15, 15), GraphicsUnit.Pixel)
            img.Dispose()
            g.Dispose()
            DrawPPicP()

        End If
    End Sub

    ''' <summary>
    ''' Lets the user choose the transparency colour directly.
    ''' </summary>
    Private Sub PBSelTrpColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PBSelTrpColor.Click

        Dim ccd As New ColorDialog

        ' The dialog opens on the current colour.
        ccd.Color = PBSelTrpColor.BackColor
        If ccd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Forced opaque so it matches opaque pixels in ToArgb comparisons.
            ccd.Color = Color.FromArgb(&HFF, ccd.Color)
            PBSelTrpColor.BackColor = ccd.Color
        End If
    End Sub

    ''' <summary>
    ''' Enters pick mode and disables the other image-changing controls until PBCh_MouseUp ends the
    ''' mode.
    ''' </summary>
    Private Sub BtGetTrpCFromP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGetTrpCFromP.Click
        BtGetTrpCFromP.Enabled = False
        BtFromFile.Enabled = False
        PBSelTrpColor.Enabled = False
        BtFromCB.Enabled = False
        BtFromBCbt.Enabled = False
        ' Releasing the button inside a frame box ends this mode.
        GetTrpCMode = True
    End Sub

    ''' <summary>
    ''' During a pick drag, the colour swatch follows the pixel under the pointer.
    ''' </summary>
    Private Sub PBCh_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button <> MouseButtons.Left Then
            Exit Sub
        End If


        ' Samples the selected frame's bitmap at the pointer, not the bitmap of the box under the
        ' pointer.
        If (e.X >= 0 And e.X <= 14) And (e.Y >= 0 And e.Y <= 14) And GetTrpCMode Then
            PBSelTrpColor.BackColor = ppicp(ppicf).GetPixel(e.X, e.Y)
            PBSelTrpColor.BackColor = Color.FromArgb(&HFF, PBSelTrpColor.BackColor)
        End If

    End Sub

    ''' <summary>
    ''' Takes the final sample, then leaves pick mode and re-enables the controls. A release outside
    ''' 0–14 keeps pick mode on.
    ''' </summary>
    Private Sub PBCh_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button <> MouseButtons.Left Then
            Exit Sub
        End If

        ' Only a release inside the bitmap ends the pick.
        If (e.X >= 0 And e.X <= 14) And (e.Y >= 0 And e.Y <= 14) And GetTrpCMode Then
            PBSelTrpColor.BackColor = ppicp(ppicf).GetPixel(e.X, e.Y)
            PBSelTrpColor.BackColor = Color.FromArgb(&HFF, PBSelTrpColor.BackColor)
            BtGetTrpCFromP.Enabled = True
            BtFromFile.Enabled = True
            PBSelTrpColor.Enabled = True
            BtFromCB.Enabled = True
            BtFromBCbt.Enabled = True
            ' Re-enables the controls and leaves pick mode.
            GetTrpCMode = False
        End If
    End Sub


    ''' <summary>
    ''' Saves the current data to a temporary file, starts the executable from the startup folder
    ''' with a "testch=" argument, and disables this form until that process exits.
    ''' </summary>
    Private Sub MenuTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTest.Click
        Dim apppath As String = Application.StartupPath


        ' Without the executable, only a message is shown.
        If File.Exists(apppath & "\cbtank.exe") Then
            'エディタで作成している設定を一時作業ファイルにセーブ
            SaveChara(apppath & "\chtest.cbd")
            'cbtank.exeの実行とセーブしたファイルの実行
            Dim p As Process = Process.Start(apppath & "\cbtank.exe", "testch=" & apppath & "\chtest.cbd")
            'このフォームの無効化
            Me.Enabled = False
            'cbtank.exeが終了したとき、このフォームを有効化する処理を入れる
            p.SynchronizingObject = Me
            ' Exited is raised only when EnableRaisingEvents is True. SynchronizingObject, set
            ' just before, makes the handler run on this form's UI thread.
            p.EnableRaisingEvents = True
            ' shcbt_Exited re-enables the form and deletes the temporary file.
            AddHandler p.Exited, New EventHandler(AddressOf shcbt_Exited)
        Else
            MsgBox("cbtank.exeが見つかりません。" & vbCrLf & _
            "エディタと同じフォルダに置いて下さい。", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Runs when the launched process exits: deletes the test file if present and re-enables the
    ''' form.
    ''' </summary>
    Private Sub shcbt_Exited(ByVal sender As Object, ByVal e As EventArgs)
        'cbtank.exeが終了したときに実行する処理

        'テストの設定を一時的にセーブしてある場所
        Dim apppath As String = Application.StartupPath

        '一時設定ファイルの削除
        If File.Exists(apppath & "\chtest.cbd") Then
            ' Removes the temporary file written by MenuTest_Click.
            File.Delete(apppath & "\chtest.cbd")
        End If

        'フォームを一時的に最前面へ
        Me.TopMost = True
        'フォームの無効を解除
        Me.Enabled = True
        'フォームを最前面から外す
        Me.TopMost = False

    End Sub

    ''' <summary>
    ''' Saves to a user-chosen file with a default extension of "cbb".
    ''' </summary>
    Private Sub MenuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaveAs.Click
        Dim sfd As New SaveFileDialog

        sfd.Filter = FILTER_CBB & "|" & FILTER_ALL
        ' Used when the user types a name without an extension.
        sfd.DefaultExt = "cbb"
        sfd.OverwritePrompt = True

        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' SaveChara writes the full current state.
            SaveChara(sfd.FileName)
        End If

    End Sub


    ''' <summary>
    ''' Fills CBList from the first strlist entry that starts with keywd. GetDiv field 2 holds the
    ''' count, and each entry i stores its value at field 2i+1 and its label at field 2i+2.
    ''' </summary>
    Private Sub MakeList(ByVal keywd As String)

        Dim i, itemcnt As Integer

        ' Cleared first so a list not found leaves CBList empty.
        CBList.Items.Clear()

        'keywd というリストを探す
        For mkli = 0 To LIST_MAX
            ' Prefix match: the first entry whose start equals keywd wins.
            If keywd = Mid$(strlist(mkli), 1, keywd.Length) Then
                Exit For
            End If
        Next

        '見つからなかった場合はリストを出さない
        If mkli - 1 = LIST_MAX Then
            ' After a loop with no match, mkli is LIST_MAX + 1. Setting -1 tells
            ' CBList_SelectedIndexChanged to ignore the list.
            mkli = -1
            Exit Sub
        End If

        ' Example: a count of 3 reads value/label pairs from fields 3–4, 5–6 and 7–8.
        itemcnt = CInt(GetDiv(strlist(mkli), 2))


        'div を回してリストボックスのアイテム追加
        For i = 1 To itemcnt
            ' Label fields fill the list; the values stay in strlist.
            CBList.Items.Add(GetDiv(strlist(mkli), 2 + i * 2))

            '現在の所の選択したやつを見つけたらデフォにする
            If chmv(lbi, gseli, seli) = GetDiv(strlist(mkli), 2 + i * 2 - 1) Then
                ' Setting Text to the label of the stored value shows the current choice.
                CBList.Text = GetDiv(strlist(mkli), 2 + i * 2)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Stores the value that matches the chosen label into the current item.
    ''' </summary>
    Private Sub CBList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBList.SelectedIndexChanged

        ' Ignored when nothing is chosen or no list was found.
        If (CBList.SelectedIndex = -1) Or (mkli = -1) Then
            Exit Sub
        End If

        ' Index k maps to field 2k+3, the value field that MakeList paired with label field 2k+4.
        ' Example: k = 0 reads field 3.
        chmv(lbi, gseli, seli) = GetDiv(strlist(mkli), 2 + (CBList.SelectedIndex + 1) * 2 - 1)

    End Sub

    ''' <summary>
    ''' Loads a saved file chosen by the user.
    ''' </summary>
    Private Sub MenuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpen.Click

        'ﾌｧｲﾙを開くコモンダイアログのインスタンスを生成
        Dim ofd As New OpenFileDialog

        '開くファイルの種類を設定
        ofd.Filter = FILTER_CBB & "|" & FILTER_ALL

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' LoadChara replaces the current data.
            LoadChara(ofd.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Runs only while tab 1 is active. It alternates the two frames of the selected pair and draws
    ''' the chosen frame at triple size into the preview, skipping transparency-coloured pixels.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim g2 As Graphics = Graphics.FromImage(pbprevb)
        Dim gbrush As New SolidBrush(Color.White)
        Dim x, y As Integer
        Dim trc As Color = PBSelTrpColor.BackColor

        ' Static keeps the phase between ticks.
        Static y2 As Integer
        ' Flips between 0 and 1 on every tick.
        y2 = Math.Abs(y2 - 1)

        ' Clears the 45×45 preview, which holds one 15×15 frame at 3× scale.
        g2.FillRectangle(gbrush, New Rectangle(0, 0, 45, 45))

        For y = 0 To 14
            For x = 0 To 14
                ' Rounds the frame index down to an even number and adds the phase. Example: frame
                ' 5 gives 4 + y2, so frames 4 and 5 alternate.
                gbrush.Color = ppicp(((ppicf \ 2) * 2) + y2).GetPixel(x, y)
                ' Pixels in the transparency colour are left white.
                If gbrush.Color.ToArgb <> trc.ToArgb Then
                    g2.FillRectangle(gbrush, New Rectangle(x * 3, y * 3, 3, 3))
                End If
            Next
        Next

        gbrush.Dispose()
        g2.Dispose()
        PBPrev.Refresh()

    End Sub

    ''' <summary>
    ''' Keeps the single-item copy menu caption in step with the selected row.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged

        If LB(1).SelectedIndex <> -1 Then

            ' Caption shows the row's text.
            MenuTrCOne.Text = "「" + LB(1).Items(LB(1).SelectedIndex) + "」をｺﾋﾟｰ(&O)..."

        End If

    End Sub

    ''' <summary>
    ''' Opens the copy-target dialog, then copies every item of the current slot into each slot left
    ''' True in gcopy, enabling those slots.
    ''' </summary>
    Private Sub MenuTrCAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTrCAll.Click

        Dim f2 As New Form2
        Dim cpok As Boolean = False
        Dim i, j As Integer

        ' Targets are cleared before the dialog, so only choices made in this run are copied.
        For i = 0 To 9
            gcopy(i) = False
        Next

        ' Title uses the menu text without its final character.
        f2.Text = "砲塔[" & gseli.ToString & "]の" & Microsoft.VisualBasic.Left$(MenuTrCAll.Text, CommForm1.MenuTrCAll.Text.Length - 1)

        'フォームの表示
        f2.ShowDialog(Me)

        ' gcopy is read only after the dialog closes.
        f2.Dispose()

        ' Every item 0..LIST_MAX is copied for each target slot.
        For i = 0 To 9
            If gcopy(i) Then
                For j = 0 To LIST_MAX
                    ' Copies from slot gseli to slot i for list lbi.
                    chmv(lbi, i, j) = chmv(lbi, gseli, j)
                    guse(i) = True
                    ComboBox1.Items.Item(i) = "砲塔 [ " & i & " ] - 有効"

                    cpok = True
                Next
            End If
        Next

        ' Confirms only if at least one slot was a target.
        If cpok Then
            MsgBox("砲塔[" & gseli.ToString & "]の全ての情報を指定した砲塔にｺﾋﾟｰしました。", MsgBoxStyle.Information)
        End If


    End Sub

    ''' <summary>
    ''' Like MenuTrCAll_Click, but copies only the selected item seli into each target slot.
    ''' </summary>
    Private Sub MenuTrCOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTrCOne.Click

        Dim f2 As New Form2
        Dim cpok As Boolean = False
        Dim i As Integer

        For i = 0 To 9
            gcopy(i) = False
        Next

        ' Title uses the menu text without its final character.
        f2.Text = "砲塔[" & gseli.ToString & "]の" & Microsoft.VisualBasic.Left$(MenuTrCOne.Text, CommForm1.MenuTrCOne.Text.Length - 1)

        'フォームの表示
        f2.ShowDialog(Me)

        f2.Dispose()

        For i = 0 To 9
            If gcopy(i) Then
                ' Copies one item only, and marks the target slot enabled.
                chmv(lbi, i, seli) = chmv(lbi, gseli, seli)
                cpok = True
                guse(i) = True
                ComboBox1.Items.Item(i) = "砲塔 [ " & i & " ] - 有効"
            End If
        Next

        If cpok Then
            MsgBox("砲塔[" + gseli.ToString + "]の「" + LB(1).Items.Item(seli) + "」を指定した砲塔にｺﾋﾟｰしました。", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Draws the slot preview for list 1: frame 4 at offset (15, 15), a crosshair at x(1), y(1),
    ''' and a circle of radius "length"; it also puts the slot name in Label1.
    ''' </summary>
    Private Sub GFstPrev()
        ' Only list 1 has these items.
        If lbi <> 1 Then
            Exit Sub
        End If

        Dim g2 As Graphics = Graphics.FromImage(pbprevb)
        Dim gbrush As New SolidBrush(Color.White)
        Dim rpen As New Pen(Color.Red)
        Dim i, x, y As Integer
        Dim trc As Color = PBSelTrpColor.BackColor

        ' Clears the 45×45 preview before drawing the frame.
        g2.FillRectangle(gbrush, New Rectangle(0, 0, 45, 45))

        For y = 0 To 14
            For x = 0 To 14
                ' Frame 4 is the frame DrawNumBar uses for digit 1; transparency-coloured pixels
                ' are skipped.
                Dim c As Color = ppicp(4).GetPixel(x, y)
                If c.ToArgb <> trc.ToArgb Then
                    pbprevb.SetPixel(x + 15, y + 15, ppicp(4).GetPixel(x, y))
                End If
            Next
        Next

        ' Values are read by item name through GetV.
        i = CInt(chmv(lbi, gseli, GetV("length", lbi)))
        x = CInt(chmv(lbi, gseli, GetV("x(1)", lbi)))
        y = CInt(chmv(lbi, gseli, GetV("y(1)", lbi)))

        ' Crosshair offset by 15 to frame coordinates.
        g2.DrawLine(rpen, 15 + x, 0, 15 + x, 45)
        g2.DrawLine(rpen, 0, 15 + y, 45, 15 + y)
        g2.DrawEllipse(rpen, 15 + x - i, 15 + y - i, i * 2, i * 2)

        rpen.Dispose()
        gbrush.Dispose()
        g2.Dispose()
        PBPrev.Refresh()

        ' Label shows the "gname" item of the slot.
        Label1.Text = "砲塔[" & gseli.ToString & "] : " & chmv(lbi, gseli, GetV("gname", lbi))


    End Sub

    ''' <summary>
    ''' Starts the executable with "ver=" and disables the form until it exits, using the same exit
    ''' handler as a test run.
    ''' </summary>
    Private Sub MenuVerMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVerMain.Click
        Dim apppath As String = Application.StartupPath


        If File.Exists(apppath & "\cbtank.exe") Then
            ' Same process handling as MenuTest_Click.
            Dim p As Process = Process.Start(apppath & "\cbtank.exe", "ver=")
            'このフォームの無効化
            Me.Enabled = False
            'cbtank.exeが終了したとき、このフォームを有効化する処理を入れる
            p.SynchronizingObject = Me
            p.EnableRaisingEvents = True
            AddHandler p.Exited, New EventHandler(AddressOf shcbt_Exited)
        Else
            MsgBox("cbtank.exeが見つかりません。" & vbCrLf & _
            "エディタと同じフォルダに置いて下さい。", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Shows Form3 modally and frees it afterwards.
    ''' </summary>
    Private Sub MenuCS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCS.Click
        Dim f3 As New Form3
        f3.ShowDialog(Me)
        f3.Dispose()
    End Sub

    ''' <summary>
    ''' Lists the selected item's value in all ten slots of list 1, whether the slot is enabled or
    ''' not.
    ''' </summary>
    Private Sub MenuShowSt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuShowSt.Click
        ' Heading shows the row text.
        Dim stmsg As String = "「 " + LB(1).Items(seli) + " 」" + vbCrLf
        Dim locli As Integer
        For locli = 0 To 9
            ' Always reads list 1, even when another tab is active.
            stmsg &= "　[ " & locli.ToString & " ] - " & chmv(1, locli, seli) & vbCrLf
        Next
        MsgBox(stmsg)
    End Sub

    ''' <summary>
    ''' Collects three submission fields through Form4, saves the data, then appends the fields as
    ''' "#send:" lines to the same file.
    ''' </summary>
    Private Sub MenuSaveSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaveSend.Click
        Dim f4 As New Form4
        ' Cleared so that leaving the dialog without filling them aborts the save.
        csendauthor = ""
        csendcomm = ""
        csendjname = ""
        f4.ShowDialog(Me)
        f4.Dispose()
        ' All three fields must be non-empty to continue.
        If (csendauthor = "") Or (csendcomm = "") Or (csendjname = "") Then
            Exit Sub
        End If
        Dim sfd As New SaveFileDialog
        sfd.Filter = FILTER_CBE & "|" & FILTER_ALL
        sfd.OverwritePrompt = True

        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                SaveChara(sfd.FileName)
                ' Append mode adds the lines after the data SaveChara just wrote, so SaveChara
                ' must run first.
                Dim sw As New StreamWriter(sfd.FileName, True)
                ' One line per field, in a fixed order.
                sw.WriteLine("#send:jname=" & csendjname)
                sw.WriteLine("#send:author=" & csendauthor)
                sw.WriteLine("#send:comment=" & csendcomm)
                sw.Close()
            Catch ex As Exception
                MsgBox("ｷｬﾗ応募ﾌｧｲﾙ保存時にｴﾗｰが発生しました。" & vbCrLf & Err.Description, MsgBoxStyle.Exclamation)
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Owner-draws list rows: separators as a grey middle line, and other rows with grey, black or
    ''' contrasting text.
    ''' </summary>
    Private Sub LB_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)


        Dim brush As Brush = Nothing
        Dim lpen As Pen = Nothing

        ' The background is drawn first.
        e.DrawBackground()

        ' Index -1 draws only the background.
        If e.Index <> -1 Then
            '項目の選択したやつの所の文字列を変えるなど

            If chml(lbi, e.Index, 0) = "---" Then
                ' Grey pen for the separator line.
                lpen = New Pen(Color.FromArgb(&H80, &H80, &H80))
                ' The line spans the row width at half its height.
                e.Graphics.DrawLine(lpen, e.Bounds.X, CInt(e.Bounds.Y + e.Bounds.Height / 2), e.Bounds.X + e.Bounds.Width, CInt(e.Bounds.Y + e.Bounds.Height / 2))
                e.DrawFocusRectangle()
                lpen.Dispose()
            Else
                ' A disabled list greys every row.
                If CType(sender, ListBox).Enabled = False Then
                    brush = New SolidBrush(Color.FromArgb(160, 160, 160))
                Else
                    ' Selected rows use the combo's back colour for the text.
                    If (e.State And DrawItemState.Selected) <> DrawItemState.Selected Then
                        '選択していない時
                        brush = New SolidBrush(Color.FromArgb(0, 0, 0))
                    Else
                        '選択している時
                        brush = New SolidBrush(ComboBox1.BackColor)
                    End If

                End If

                ' Text is drawn at the row's top-left.
                e.Graphics.DrawString(CType(sender, ListBox).Items(e.Index).ToString, e.Font, brush, e.Bounds.X, e.Bounds.Y)
                e.DrawFocusRectangle()
                brush.Dispose()

            End If
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, resets every slot in both lists to the chml defaults, disables all
    ''' slots, whitens the image strip and returns to tab 0.
    ''' </summary>
    Private Sub MenuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNew.Click

        Dim j, i As Integer

        ' Only Yes continues; No and Cancel keep the current data.
        If MsgBox("現在編集中のｷｬﾗは破棄されてしまいますが、よろしいですか？", _
                    MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel, Nothing) <> MsgBoxResult.Yes Then
            Exit Sub
        End If


        ' Field 4 of each descriptor is the default value.
        For j = 0 To 9
            For i = 0 To LIST_MAX
                ' Both lists are reset for all ten slots.
                chmv(0, j, i) = chml(0, i, 4)
                chmv(1, j, i) = chml(1, i, 4)
            Next
            guse(j) = False
            ComboBox1.Items.Item(j) = "砲塔 [ " & j & " ] - 無効"
        Next

        ' Clears the whole 30×120 strip to white.
        Dim g As Graphics = Graphics.FromImage(ppic)
        Dim gbrush As New SolidBrush(Color.White)

        g.FillRectangle(gbrush, New Rectangle(0, 0, 30, 120))
        g.Dispose()
        gbrush.Dispose()
        DrawPPicP()
        ' Switching tabs runs TabControl1_SelectedIndexChanged, which hides the editors and clears
        ' the preview.
        TabControl1.SelectedIndex = 0
    End Sub

End Class
