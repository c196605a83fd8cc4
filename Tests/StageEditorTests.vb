Imports System.IO
Imports System.Linq
Imports cbtstedit
Imports cbtstedit.cbtstedit
Imports cbtstedit.cbtsteditf

''' <summary>
''' Shares the "editors" collection with the character editor tests, so the two never drive forms at
''' the same time.
''' </summary>
<Collection("editors")>
Public Class StageEditorTests

    ''' <summary>
    ''' Load draws the default stage: gray ground at (8, 130), sky blue water at (8, 100) and white
    ''' background at (8, 10).
    ''' </summary>
    <Fact>
    Public Sub StartDrawsTheDefaultStageAndReadsTheList()
        Using f = Shown(Of Form1)()
            Assert.Equal("chibitank stage editor 1.00", f.Text)
            Assert.Equal(15, f.ListBox1.Items.Count)
            Assert.Equal("2", listver)
            Assert.Equal("255", chmv(GetV("plaper")))
            Assert.Equal(Color.Gray.ToArgb, stprev.GetPixel(8, 130).ToArgb)
            Assert.Equal(Color.SkyBlue.ToArgb, stprev.GetPixel(8, 100).ToArgb)
            Assert.Equal(Color.White.ToArgb, stprev.GetPixel(8, 10).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub MouseDrawsFloorCeilingWaterAndWaves()
        Using f = Shown(Of Form1)()
            ' In floor mode, a press stores the pointer's y in gnd. The label shows 148 minus it,
            ' so y 100 gives height 48, and the default 118 gives 30.
            Mouse(f.PictureBox1, "MouseDown", 20, 100)
            Assert.Equal(100, gnd(1))
            Assert.Equal("[ 地面 1 ] : 高さ 48", f.Label1.Text)
            ' Dragging to (300, 160) sets point 14. A y that low is stored as 168 and labelled as
            ' a hole, and the water colour shows through at (230, 140).
            Mouse(f.PictureBox1, "MouseMove", 300, 160)
            Assert.Equal(168, gnd(14))
            Assert.Equal("[ 地面 14 ] : 穴", f.Label1.Text)
            Assert.Equal(Color.SkyBlue.ToArgb, stprev.GetPixel(230, 140).ToArgb)

            ' In ceiling mode, ugnd(1) takes y 40 and gray is drawn above it. A press at y 120
            ' stores 103 instead, and afterwards a floor press at y 30 leaves gnd(1) at 100.
            f.RadioButton2.Checked = True
            Mouse(f.PictureBox1, "MouseDown", 20, 40)
            Assert.Equal(40, ugnd(1))
            Assert.Equal(Color.Gray.ToArgb, stprev.GetPixel(20, 20).ToArgb)
            Mouse(f.PictureBox1, "MouseDown", 20, 120)
            Assert.Equal(103, ugnd(1))
            f.RadioButton1.Checked = True
            Mouse(f.PictureBox1, "MouseDown", 20, 30)
            Assert.Equal(100, gnd(1))

            ' Water mode stores the pressed y, 60, as map.wtl. Wave mode stores map.wvh as 10, the
            ' gap between the press at 70 and that line, and water then shows at (100, 55), above
            ' the line.
            f.RadioButton3.Checked = True
            Mouse(f.PictureBox1, "MouseDown", 100, 60)
            Assert.Equal(60, map.wtl)
            f.RadioButton4.Checked = True
            Mouse(f.PictureBox1, "MouseDown", 100, 70)
            Assert.Equal(10, map.wvh)
            Assert.Equal(Color.SkyBlue.ToArgb, stprev.GetPixel(100, 55).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub OutlineViewIsTurnedOnAndOff()
        Using f = Shown(Of Form1)()
            ' Outline view fills the ground white and draws its edge in black at y 119, just below
            ' the default ground at 118; a new floor point is outlined as well.
            f.CheckBox1.Checked = True
            Assert.Equal(Color.White.ToArgb, stprev.GetPixel(8, 130).ToArgb)
            Assert.Equal(Color.Black.ToArgb, stprev.GetPixel(8, 119).ToArgb)
            Mouse(f.PictureBox1, "MouseDown", 8, 60)
            Assert.Equal(Color.Black.ToArgb, stprev.GetPixel(4, 61).ToArgb)
            f.CheckBox1.Checked = False
            Assert.Equal(Color.Gray.ToArgb, stprev.GetPixel(8, 130).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub StageColourIsChosenByDialog()
        Using f = Shown(Of Form1)()
            Answer(PickColor(Color.Red))
            ' Selecting index 1 of ComboBox1 opens the colour dialog at once, so the answer is
            ' queued first; the colour goes into map.gndc and the preview.
            f.ComboBox1.SelectedIndex = 1
            AllAnswered()
            Assert.Equal(Color.Red.ToArgb, map.gndc.ToArgb)
            Assert.Equal(Color.Red.ToArgb, stprev.GetPixel(8, 130).ToArgb)
        End Using
    End Sub

    ''' <summary>
    ''' 300 for plaper clamps to 255, and a move left of the slider box gives 0. For gravity, "x" is
    ''' ignored and 1 is kept. dgonoff stores a two-digit index such as "01", and plac stores the
    ''' RGB integer.
    ''' </summary>
    <Fact>
    Public Sub OtherSettingsAreEditedByKind()
        Using f = Shown(Of Form1)()
            f.TabControl1.SelectedIndex = 1
            f.ListBox1.SelectedIndex = GetV("plaper")
            f.TBNum.Text = "300"
            Assert.Equal("255", chmv(GetV("plaper")))
            Mouse(f.PBNum, "MouseMove", -20, 2)
            Assert.Equal("0", chmv(GetV("plaper")))
            f.ListBox1.SelectedIndex = GetV("gravity")
            f.TBNum.Text = "x"
            Assert.Equal("1", chmv(GetV("gravity")))
            f.TBNum.Text = "1.25"
            Assert.Equal("1.25", chmv(GetV("gravity")))
            f.ListBox1.SelectedIndex = GetV("stname")
            f.TBStr.Text = "cave"
            Assert.Equal("cave", chmv(GetV("stname")))
            f.ListBox1.SelectedIndex = GetV("dgonoff")
            f.CBList.SelectedIndex = 1
            Assert.Equal("01", chmv(GetV("dgonoff")))
            Answer(PickColor(Color.Blue))
            f.ListBox1.SelectedIndex = GetV("plac")
            AllAnswered()
            Assert.Equal(CStr(RGB(0, 0, 255)), chmv(GetV("plac")))
        End Using
    End Sub

    <Fact>
    Public Sub NewAfterThePromptReturnsToTheDefaults()
        Using f = Shown(Of Form1)()
            Mouse(f.PictureBox1, "MouseDown", 20, 100)
            chmv(GetV("dgdmg")) = "50"
            ' Cancel at the MenuNew prompt keeps the edits. Yes restores gnd(1) to 118 and dgdmg
            ' to 10.
            Answer(Press("Cancel"))
            f.MenuNew.PerformClick()
            AllAnswered()
            Assert.Equal(100, gnd(1))
            Answer(Press("Yes"))
            f.MenuNew.PerformClick()
            AllAnswered()
            Assert.Equal(118, gnd(1))
            Assert.Equal("10", chmv(GetV("dgdmg")))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheStageFileAndOpenReadsItBack()
        Dim p As String = TempFile(".cbs")
        Using f = Shown(Of Form1)()
            Mouse(f.PictureBox1, "MouseDown", 20, 100)
            f.RadioButton2.Checked = True
            Mouse(f.PictureBox1, "MouseDown", 40, 12)
            chmv(GetV("dgonoff")) = "01"
            chmv(GetV("dgexpsize")) = "5"
            chmv(GetV("plaper")) = "77"
            chmv(GetV("windanglemax")) = "90"
            chmv(GetV("stname")) = "cave"
            map.wtc = Color.Red
            Answer(PickFile(p))
            f.MenuSave.PerformClick()
            AllAnswered()
            ' Each packed line joins fixed-width fields. gnd(1) of 100 is written as 048 among the
            ' 030 of 118, ugnd(2) of 12 as 012, and wtcolor as 255 for red.
            Assert.Equal({"#cbtstagedata", "ver=2", "stname=cave", "gravity=1", "dmggnd=01001005255", "playeralpha=0007716777215", "windrange=000090",
                          "backcolor=16777215", "gndcolor=8421504", "gndbordercolor=0", "wtcolor=255", "wtbordercolor=16711680", "wtline=74", "waveh=15",
                          "gnd=030048" & String.Concat(Enumerable.Repeat("030", 13)), "roof=000000012" & String.Concat(Enumerable.Repeat("000", 12)), "[end]"}, File.ReadAllLines(p))

            ' New and Open each ask before they discard the stage, so both prompts are answered
            ' Yes around the file.
            Answer(Press("Yes"), PickFile(p), Press("Yes"))
            f.MenuNew.PerformClick()
            f.MenuOpen.PerformClick()
            AllAnswered()
            ' Values read back from packed fields keep their widths, so 5, 77 and 90 come back as
            ' "05", "077" and "090".
            Assert.Equal({"cave", "01", "05", "077", "090"}, {"stname", "dgonoff", "dgexpsize", "plaper", "windanglemax"}.Select(Function(k) chmv(GetV(k))))
            Assert.Equal({100, 118}, {gnd(1), gnd(2)})
            Assert.Equal(12, ugnd(2))
            Assert.Equal(Color.Red.ToArgb, map.wtc.ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub OpenTurnsAnOlderPlayerAlphaAndRefusesAMiniGameStage()
        Dim old As String = TempFile(".cbs")
        ' A version 1 file whose playeralpha holds 01, 055 and 16777215. It opens with plaonoff
        ' "01" and plaper "200".
        File.WriteAllLines(old, {"#cbtstagedata", "ver=1", "playeralpha=0105516777215", "[end]"})
        Dim mini As String = TempFile(".cbs")
        File.WriteAllLines(mini, {"#cbtstagedata", "ver=2", "stfilter=b", "gnd=" & String.Concat(Enumerable.Repeat("100", 15)), "[end]"})
        Using f = Shown(Of Form1)()
            Answer(PickFile(old), Press("Yes"))
            f.MenuOpen.PerformClick()
            AllAnswered()
            Assert.Equal({"01", "200"}, {chmv(GetV("plaonoff")), chmv(GetV("plaper"))})

            ' A stage with stfilter set is refused after the prompt, and the stage stays as it
            ' was, so gnd(0) keeps 118.
            Answer(PickFile(mini), Press("Yes"), Press("OK"))
            f.MenuOpen.PerformClick()
            AllAnswered()
            Assert.Equal("ﾐﾆｹﾞｰﾑ専用のｽﾃｰｼﾞは編集できません。", Said(Said.Count - 1))
            Assert.Equal(118, gnd(0))
        End Using
    End Sub

    <Fact>
    Public Sub TestHandsTheStageToTheGameAndVersionRunsIt()
        Using f = Shown(Of Form1)()
            TestRunsTheGame(f, f.MenuTest, "stgtest.cbd", "#cbtstagedata")
            ' MenuMainVer runs the game with the form disabled until the game ends.
            f.MenuMainVer.PerformClick()
            ' The game's end is handled on the editor's own thread, once it takes its messages again.
            Threading.Thread.Sleep(3000)
            Assert.False(f.Enabled)
            WaitFor(Function() f.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AboutTellsTheVersions()
        Using f = Shown(Of Form1)()
            Answer(Press("OK"))
            f.MenuVer.PerformClick()
            AllAnswered()
            Assert.Equal("chibitank stage editor ver 1.00" & vbCrLf & "Copyright(c) 2004 Talvizo Zalmelia" & vbCrLf & vbCrLf & "cbtstgedlist ver : 2", Said(Said.Count - 1))
        End Using
    End Sub
End Class
