Imports System.IO
Imports System.Linq
Imports cbtedit
Imports cbtedit.cbteditf

''' <summary>
''' The "editors" collection makes these tests run one at a time with the stage editor tests. Each
''' test starts from the module values that the form's Load leaves, so a test that changes chmv,
''' guse or the picture buffers must not expect another test to see those changes.
''' </summary>
<Collection("editors")>
Public Class CharaEditorTests

    ''' <summary>
    ''' Turret rows are looked up with a second argument of 1 to GetV, and body rows with 0. The row
    ''' found here is the third index of chmv(1, turret, row), as in chmv(1, 3, Row("x(2)")).
    ''' </summary>
    Private Function Row(ByVal key As String) As Integer
        Return GetV(key, 1)
    End Function

    ''' <summary>
    ''' Checks what Load reads from the list files that the fixture copied beside the test host: the
    ''' body list, the turret list, one ComboBox1 entry per turret, the list version, the first
    ''' conversion key and the default life.
    ''' </summary>
    <Fact>
    Public Sub StartReadsTheListsIntoTheTabs()
        Using f = Shown(Of Form1)()
            Assert.Equal(7, f.ListBox1.Items.Count)
            Assert.Equal("耐久力", f.ListBox1.Items(3))
            Assert.Equal(21, f.ListBox2.Items.Count)
            ' The ten entries are turrets 0 to 9, which is why later tests can pick turret 3, 7 or
            ' 8.
            Assert.Equal(10, f.ComboBox1.Items.Count)
            Assert.Equal("2", listver)
            Assert.Equal("life", conv(0, 1))
            Assert.Equal("100", chmv(0, 0, GetV("life", 0)))
        End Using
    End Sub

    ''' <summary>
    ''' The body row that is selected decides which editor shows: the number panel with its text box
    ''' and slider box, a text box, a drop-down list, or at once a colour dialog.
    ''' </summary>
    <Fact>
    Public Sub BodySettingsAreEditedByKind()
        Using f = Shown(Of Form1)()
            f.ListBox1.SelectedIndex = GetV("life", 0)
            Assert.True(f.PnNum.Visible)
            ' A number above the upper bound is clamped rather than refused, so 5000 for life is
            ' stored as 999.
            f.TBNum.Text = "5000"
            Assert.Equal("999", chmv(0, 0, GetV("life", 0)))
            ' Text that does not parse as a number is ignored, so life keeps the 999 that was
            ' stored last.
            f.TBNum.Text = "abc"
            Assert.Equal("999", chmv(0, 0, GetV("life", 0)))
            ' A press left of the slider box, at x = -30, clamps to the lower bound, which stores
            ' 1 for life.
            Mouse(f.PBNum, "MouseDown", -30, 2)
            Assert.Equal("1", chmv(0, 0, GetV("life", 0)))

            f.ListBox1.SelectedIndex = GetV("speed", 0)
            ' A move to the middle of the slider box, at Width \ 2, stores 2.5 for speed.
            Mouse(f.PBNum, "MouseMove", f.PBNum.Width \ 2, 2)
            Assert.Equal("2.5", chmv(0, 0, GetV("speed", 0)))

            f.ListBox1.SelectedIndex = GetV("jumpang", 0)
            f.TBNum.Text = "400"
            ' Typing 400 for jumpang clamps to 359.
            Assert.Equal("359", chmv(0, 0, GetV("jumpang", 0)))

            f.ListBox1.SelectedIndex = GetV("name", 0)
            Assert.True(f.TBStr.Visible)
            f.TBStr.Text = "tank"
            Assert.Equal("tank", chmv(0, 0, GetV("name", 0)))

            f.ListBox1.SelectedIndex = GetV("move", 0)
            ' The move row offers three choices. The value stored is the index of the chosen
            ' entry, so picking index 2 stores "2".
            Assert.Equal(3, f.CBList.Items.Count)
            Assert.Equal("歩く", f.CBList.Text)
            f.CBList.SelectedIndex = 2
            Assert.Equal("2", chmv(0, 0, GetV("move", 0)))

            ' The answer is queued before the row is selected because selecting the colour row
            ' opens the colour dialog at once. The value is stored as the decimal text of the RGB
            ' integer, the same as CStr(RGB(255, 0, 128)).
            Answer(PickColor(Color.FromArgb(255, 0, 128)))
            f.ListBox1.SelectedIndex = GetV("bodyc", 0)
            AllAnswered()
            Assert.Equal(CStr(RGB(255, 0, 128)), chmv(0, 0, GetV("bodyc", 0)))

            ' Columns 5 and 6 of the speed row in chml are set to 0.1 and 0.4 before the row is
            ' selected, and 0.3, which lies between them, is stored as typed.
            chml(0, GetV("speed", 0), 5) = "0.1"
            chml(0, GetV("speed", 0), 6) = "0.4"
            f.ListBox1.SelectedIndex = GetV("speed", 0)
            f.TBNum.Text = "0.3"
            Assert.Equal("0.3", chmv(0, 0, GetV("speed", 0)))
        End Using
    End Sub

    ''' <summary>
    ''' A press on a frame box chooses which frame the next file goes into; here PBChPLA1 is pressed
    ''' before BtFromFile loads a 15 by 15 red picture.
    ''' </summary>
    <Fact>
    Public Sub ImageFileGoesIntoTheChosenFrameAndThePreviewShowsIt()
        Using f = Shown(Of Form1)()
            f.TabControl1.SelectedIndex = 1
            Mouse(f.PBChPLA1, "MouseDown", 3, 3)
            Answer(PickFile(Picture(15, 15, Color.Red)))
            f.BtFromFile.PerformClick()
            AllAnswered()
            ' Red appears at (7, 37) of ppic and at (7, 7) of ppicp(2), while ppicp(1) stays
            ' white, so only the chosen frame was written.
            Assert.Equal(Color.Red.ToArgb, ppic.GetPixel(7, 37).ToArgb)
            Assert.Equal(Color.Red.ToArgb, ppicp(2).GetPixel(7, 7).ToArgb)
            Assert.Equal(Color.White.ToArgb, ppicp(1).GetPixel(7, 7).ToArgb)
            ' The preview is redrawn later, so WaitFor keeps pumping messages until pixel (21, 21)
            ' of PBPrev turns red instead of reading it at once.
            WaitFor(Function() CType(f.PBPrev.Image, Bitmap).GetPixel(21, 21).ToArgb = Color.Red.ToArgb)
        End Using
    End Sub

    ''' <summary>
    ''' BtFromBCbt asks for a file, then for a transparent colour. When the chosen colour already
    ''' occurs in the picture, it warns and asks for a colour again.
    ''' </summary>
    <Fact>
    Public Sub OldImageIsImportedWithAnUnusedTransparentColour()
        ' A 30 by 120 blue picture with white dots at (0, 0), (15, 0) and (1, 0).
        Dim old As String = Picture(30, 120, Color.Blue, Color.White, New Point(0, 0), New Point(15, 0), New Point(1, 0))
        Using f = Shown(Of Form1)()
            f.TabControl1.SelectedIndex = 1
            ' The answers follow the dialogs in order: the file, OK, blue as the transparent
            ' colour, OK to the warning that blue is in use, and then lime.
            Answer(PickFile(old), Press("OK"), PickColor(Color.Blue), Press("OK"), PickColor(Color.Lime))
            f.BtFromBCbt.PerformClick()
            AllAnswered()
            Assert.StartsWith("透過色に設定した色はすでに使用されています。", Said(Said.Count - 1))
            Assert.Equal(Color.Lime.ToArgb, f.PBSelTrpColor.BackColor.ToArgb)
            ' After the import, pixel (0, 0), white in the file, reads as lime, the chosen
            ' transparent colour. Pixel (1, 0) stays white and (2, 0) stays blue.
            Assert.Equal(Color.Lime.ToArgb, ppicp(0).GetPixel(0, 0).ToArgb)
            Assert.Equal(Color.White.ToArgb, ppicp(0).GetPixel(1, 0).ToArgb)
            Assert.Equal(Color.Blue.ToArgb, ppicp(0).GetPixel(2, 0).ToArgb)

            ' A picture that is not 30 by 120 is refused with a message and the earlier import is
            ' kept, so (2, 0) is still blue.
            Answer(PickFile(Picture(30, 100, Color.Red)), Press("OK"))
            f.BtFromBCbt.PerformClick()
            AllAnswered()
            Assert.Equal("30*120の画像を指定して下さい。", Said(Said.Count - 1))
            Assert.Equal(Color.Blue.ToArgb, ppicp(0).GetPixel(2, 0).ToArgb)

            ' The same picture with a palette: blue, and white at (0, 0) and (15, 0).
            Dim palette As String = TempFile(".bmp")
            ' An 8-bit indexed bitmap whose palette entry 0 is blue and entry 1 is white. Each
            ' byte of the locked bits is one pixel's index, and only bytes 0 and 15 are set to 1.
            ' The stride is at least 30, so those bytes are pixels (0, 0) and (15, 0) of the first
            ' row, and any padding bytes are written as 0.
            Using b As New Bitmap(30, 120, Imaging.PixelFormat.Format8bppIndexed)
                Dim colours As Imaging.ColorPalette = b.Palette
                colours.Entries(0) = Color.Blue
                colours.Entries(1) = Color.White
                b.Palette = colours
                Dim bits As Imaging.BitmapData = b.LockBits(New Rectangle(0, 0, 30, 120), Imaging.ImageLockMode.WriteOnly, b.PixelFormat)
                For i = 0 To bits.Stride * 120 - 1
                    Runtime.InteropServices.Marshal.WriteByte(bits.Scan0, i, If(i = 0 Or i = 15, CByte(1), CByte(0)))
                Next
                b.UnlockBits(bits)
                b.Save(palette, Imaging.ImageFormat.Bmp)
            End Using
            ' With the palette file, only one colour is asked for and yellow is taken without a
            ' warning; pixel (0, 0) then reads yellow.
            Answer(PickFile(palette), Press("OK"), PickColor(Color.Yellow))
            f.BtFromBCbt.PerformClick()
            AllAnswered()
            Assert.Equal(Color.Yellow.ToArgb, ppicp(0).GetPixel(0, 0).ToArgb)
        End Using
    End Sub

    ''' <summary>
    ''' The transparent colour comes either from the colour dialog opened by a click on
    ''' PBSelTrpColor or from a pixel of the loaded picture.
    ''' </summary>
    <Fact>
    Public Sub TransparentColourIsSetByDialogOrPickedFromThePicture()
        Using f = Shown(Of Form1)()
            f.TabControl1.SelectedIndex = 1
            Answer(PickColor(Color.Yellow))
            Mouse(f.PBSelTrpColor, "Click", 1, 1)
            AllAnswered()
            Assert.Equal(Color.Yellow.ToArgb, f.PBSelTrpColor.BackColor.ToArgb)

            Answer(PickFile(Picture(15, 15, Color.Red)))
            f.BtFromFile.PerformClick()
            AllAnswered()
            ' BtGetTrpCFromP starts a picking mode that disables BtFromFile. A press and release
            ' on PBChPLN1 at (3, 3) takes the red under the pointer, ends the mode and enables
            ' BtFromFile again.
            f.BtGetTrpCFromP.PerformClick()
            Assert.False(f.BtFromFile.Enabled)
            Mouse(f.PBChPLN1, "MouseDown", 3, 3)
            Mouse(f.PBChPLN1, "MouseUp", 3, 3)
            Assert.Equal(Color.Red.ToArgb, f.PBSelTrpColor.BackColor.ToArgb)
            Assert.True(f.BtFromFile.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' While a turret is off, ListBox2 is disabled. BtGun turns the selected turret on or off and
    ''' rewrites the ComboBox1 entry, the button text and the MenuTrCopy state to match.
    ''' </summary>
    <Fact>
    Public Sub TurretIsEnabledEditedAndDisabled()
        Using f = Shown(Of Form1)()
            f.TabControl1.SelectedIndex = 2
            f.ComboBox1.SelectedIndex = 3
            Assert.False(f.ListBox2.Enabled)
            f.BtGun.PerformClick()
            Assert.True(guse(3))
            Assert.Equal("砲塔 [ 3 ] - 有効", f.ComboBox1.Items(3))
            Assert.Equal("この砲塔を無効にする(&U)", f.BtGun.Text)
            Assert.True(f.MenuTrCopy.Enabled)
            Assert.True(f.ListBox2.Enabled)
            ' Typing 20 for x(2) of turret 3 stores 14, its upper bound, while turret 0 keeps its
            ' default 7; chmv(1, t, row) holds each turret's values separately.
            f.ListBox2.SelectedIndex = Row("x(2)")
            f.TBNum.Text = "20"
            Assert.Equal("14", chmv(1, 3, Row("x(2)")))
            Assert.Equal("7", chmv(1, 0, Row("x(2)")))
            ' The preview shows the enabled turret, and pixel (29, 2) turns red after the change.
            Assert.Equal(Color.Red.ToArgb, CType(f.PBPrev.Image, Bitmap).GetPixel(29, 2).ToArgb)
            f.BtGun.PerformClick()
            Assert.False(guse(3))
            Assert.Equal("この砲塔を有効にする(&U)", f.BtGun.Text)
            Assert.False(f.MenuTrCopy.Enabled)
            Assert.False(f.ListBox2.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Builds an answer for the Form2 dialog: it ticks the ChB boxes of the turret numbers given
    ''' and presses BtOK.
    ''' </summary>
    Private Function Tick(ByVal ParamArray turrets() As Integer) As Action(Of Form)
        Return Sub(d)
                   For Each i In turrets
                       ChB(i).Checked = True
                   Next
                   CType(d, Form2).BtOK.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' MenuTrCAll copies every setting of the current turret, and MenuTrCOne copies only the row
    ''' selected in ListBox2; either copy goes only to the turrets ticked in Form2.
    ''' </summary>
    <Fact>
    Public Sub TurretSettingsAreCopiedToTheTickedTurretsOnly()
        Using f = Shown(Of Form1)()
            f.TabControl1.SelectedIndex = 2
            f.BtGun.PerformClick()
            f.ListBox2.SelectedIndex = Row("gname")
            f.TBStr.Text = "main"
            f.ListBox2.SelectedIndex = Row("length")
            f.TBNum.Text = "9"

            ' Turret 0, with gname "main" and length 9, is copied to turrets 2 and 5, which are
            ' also turned on. Turret 1 was not ticked, so it keeps length 5 and stays off.
            ' Press("OK") answers the message that follows the copy.
            Answer(Tick(2, 5), Press("OK"))
            f.MenuTrCAll.PerformClick()
            AllAnswered()
            Assert.Equal({"9", "5", "9", "9"}, {chmv(1, 0, Row("length")), chmv(1, 1, Row("length")), chmv(1, 2, Row("length")), chmv(1, 5, Row("length"))})
            Assert.Equal("main", chmv(1, 5, Row("gname")))
            Assert.Equal({True, False, True, True}, {guse(0), guse(1), guse(2), guse(5)})

            ' The length row stays selected in ListBox2 through a visit to the body tab, so
            ' MenuTrCOne copies length 4 to turret 7, while gname there stays "gun".
            f.TBNum.Text = "4"
            f.TabControl1.SelectedIndex = 0
            f.ListBox1.SelectedIndex = GetV("life", 0)
            f.TabControl1.SelectedIndex = 2
            Answer(Tick(7), Press("OK"))
            f.MenuTrCOne.PerformClick()
            AllAnswered()
            Assert.Equal("4", chmv(1, 7, Row("length")))
            Assert.Equal("gun", chmv(1, 7, Row("gname")))

            ' Cancel in Form2 copies nothing, even to a box that was ticked: turret 8 keeps length
            ' 5 and stays off.
            Answer(Sub(d)
                       ChB(8).Checked = True
                       CType(d, Form2).BtCancel.PerformClick()
                   End Sub)
            f.MenuTrCAll.PerformClick()
            AllAnswered()
            Assert.Equal("5", chmv(1, 8, Row("length")))
            Assert.False(guse(8))

            ' MenuShowSt shows the selected row for every turret in one message. It starts with
            ' the row's display name, then has one line per turret such as "[ 0 ] - 4", each after
            ' vbCrLf and a full-width space.
            Answer(Press("OK"))
            f.MenuShowSt.PerformClick()
            AllAnswered()
            Assert.StartsWith("「 砲身の長さ 」", Said(Said.Count - 1))
            Assert.Contains("[ 0 ] - 4" & vbCrLf & "　[ 1 ] - 5" & vbCrLf & "　[ 2 ] - 9", Said(Said.Count - 1))
        End Using
    End Sub

    <Fact>
    Public Sub NewAfterThePromptReturnsToTheDefaultsAndABlankPicture()
        Using f = Shown(Of Form1)()
            f.TabControl1.SelectedIndex = 2
            f.BtGun.PerformClick()
            f.TabControl1.SelectedIndex = 0
            f.ListBox1.SelectedIndex = GetV("life", 0)
            f.TBNum.Text = "5"
            ' MenuNew asks first. No keeps the edits, so life stays 5; Yes restores life to 100,
            ' blanks ppicp(7) to white and turns turret 0 off again.
            Answer(Press("No"))
            f.MenuNew.PerformClick()
            AllAnswered()
            Assert.Equal("5", chmv(0, 0, GetV("life", 0)))
            Answer(Press("Yes"))
            f.MenuNew.PerformClick()
            AllAnswered()
            Assert.Equal("100", chmv(0, 0, GetV("life", 0)))
            Assert.Equal(Color.White.ToArgb, ppicp(7).GetPixel(14, 14).ToArgb)
            Assert.False(guse(0))
            Assert.Equal("砲塔 [ 0 ] - 無効", f.ComboBox1.Items(0))
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheCharacterFile()
        Dim p As String = TempFile(".cbb")
        Using f = Shown(Of Form1)()
            ' With no file open yet, SaveAs goes straight to the save dialog, and the file is
            ' written to the path typed there.
            Answer(PickFile(p))
            f.MenuSaveAs.PerformClick()
            AllAnswered()
        End Using
        Dim lines() As String = File.ReadAllLines(p)
        ' The line after the header is left out of the comparison. The lines that follow are the
        ' version, the body settings in list order, and picwh as 015015, which is 15 and 15
        ' written with three digits each.
        Assert.Equal({"#cbtcharadata", "ver=2", "name=no_name", "bodyc=8421504", "life=100", "speed=1.5", "jumpang=270", "move=0", "picwh=015015"}, lines.Skip(0).Take(1).Concat(lines.Skip(2).Take(8)))
        Assert.StartsWith("pic=", lines(10))
        ' Each pixel decodes to three letters, one per red, green and blue channel, as GetHKRGB
        ' gives them, with "/" between rows. A blank white picture therefore decodes to nothing
        ' but q and /.
        Assert.Matches("^[q/]+$", DecPic(Mid(lines(10), 5), 30, 120))
        ' Each turret block starts with "*" and the turret number, then lists its settings in list
        ' order. Multi-value rows pack three-digit fields, so four x values of 7 become
        ' 007007007007.
        Assert.Equal({"*0", "use=false", "gname=gun", "length=5", "typev=002001003", "x=007007007007", "y=007007007007", "angle=0", "amin=0", "amax=0", "aspd=0", "alock=", "*1"}, lines.Skip(11).Take(13))
        ' Ten "*" lines, one for each turret in ComboBox1.
        Assert.Equal(10, lines.Count(Function(l) l.StartsWith("*")))
        Assert.Equal("[end]", lines.Last())
    End Sub

    <Fact>
    Public Sub OpenBringsBackWhatSaveAsWrote()
        Dim p As String = TempFile(".cbb")
        Dim magenta As Color = Color.FromArgb(255, 0, 255)
        Dim pic As String = Picture(15, 15, Color.Red, magenta, New Point(0, 0))
        Using f = Shown(Of Form1)()
            ' These answers are for MenuNew's prompt, the file picked by BtFromFile, and the
            ' colour dialog opened by the click on PBSelTrpColor. The picture is red with a single
            ' magenta dot at (0, 0).
            Answer(Press("Yes"), PickFile(pic), PickColor(magenta))
            f.MenuNew.PerformClick()
            f.ListBox1.SelectedIndex = GetV("life", 0)
            f.TBNum.Text = "42"
            f.TabControl1.SelectedIndex = 1
            f.BtFromFile.PerformClick()
            Mouse(f.PBSelTrpColor, "Click", 1, 1)
            f.TabControl1.SelectedIndex = 2
            ' Turrets 1 and 4 are turned on and given y(1) values of 9 and 12, and a typev(2) of
            ' 4.5.
            For Each t In {1, 4}
                f.ComboBox1.SelectedIndex = t
                f.BtGun.PerformClick()
                f.ListBox2.SelectedIndex = Row("y(1)")
                f.TBNum.Text = CStr(t + 8)
                f.ListBox2.SelectedIndex = Row("typev(2)")
                f.TBNum.Text = "4.5"
            Next
            ' All three answers are queued before the clicks: the path for SaveAs, Yes to the
            ' prompt from MenuNew, and the same path for MenuOpen. Each PerformClick returns only
            ' after its dialogs are answered.
            Answer(PickFile(p), Press("Yes"), PickFile(p))
            f.MenuSaveAs.PerformClick()
            f.MenuNew.PerformClick()
            Assert.Equal("100", chmv(0, 0, GetV("life", 0)))
            f.MenuOpen.PerformClick()
            AllAnswered()

            Assert.Equal("42", chmv(0, 0, GetV("life", 0)))
            Assert.Equal({False, True, False, False, True}, guse.Take(5))
            ' After Open, the entry reads "砲塔[4] - 有効", without the spaces inside the brackets
            ' that BtGun's entry text has.
            Assert.Equal("砲塔[4] - 有効", f.ComboBox1.Items(4))
            ' Turret 0 keeps its defaults, y(1) 7 and typev(2) 1, and the decimal 4.5 survives the
            ' round trip unchanged.
            Assert.Equal({"7", "9", "12", "4.5", "4.5", "1"}, {chmv(1, 0, Row("y(1)")), chmv(1, 1, Row("y(1)")), chmv(1, 4, Row("y(1)")), chmv(1, 1, Row("typev(2)")), chmv(1, 4, Row("typev(2)")), chmv(1, 0, Row("typev(2)"))})
            Assert.Equal(magenta.ToArgb, f.PBSelTrpColor.BackColor.ToArgb)
            ' The transparent colour comes back as magenta, and so does the dot at (0, 0). Pixel
            ' (1, 0) stays red, and ppicp(1), which was never loaded, stays white.
            Assert.Equal(magenta.ToArgb, ppicp(0).GetPixel(0, 0).ToArgb)
            Assert.Equal(Color.Red.ToArgb, ppicp(0).GetPixel(1, 0).ToArgb)
            Assert.Equal(Color.White.ToArgb, ppicp(1).GetPixel(1, 0).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub OpenRenamesOldKeysAndTurnsTheOldDirection()
        Dim p As String = TempFile(".cbb")
        ' A file with no ver line, using hp for life and dirct, gmin, gmax and gspd for the turret
        ' angles.
        File.WriteAllLines(p, {"#cbtcharadata", "hp=50", "*0", "use=true", "dirct=-x", "gmin=30", "gmax=90", "gspd=2", "*1", "use=true", "gmin=30", "gmax=90", "gspd=2", "dirct=x", "[end]"})
        Using f = Shown(Of Form1)()
            Answer(PickFile(p))
            f.MenuOpen.PerformClick()
            AllAnswered()
            Assert.Equal("50", chmv(0, 0, GetV("life", 0)))
            ' Turret 0 has dirct -x, gmin 30, gmax 90 and gspd 2. Its range reads back as 90 to
            ' 150, which is 180 minus each bound with the two swapped. The angle is 120, the
            ' middle of that range, and the speed is -2. Turret 1 has dirct x, so it keeps 30 to
            ' 90 with angle 60. Both turrets get alock y.
            Assert.Equal({"120", "90", "150", "-2", "y"}, {"angle", "amin", "amax", "aspd", "alock"}.Select(Function(k) chmv(1, 0, Row(k))))
            Assert.Equal({"60", "30", "90", "2", "y"}, {"angle", "amin", "amax", "aspd", "alock"}.Select(Function(k) chmv(1, 1, Row(k))))
        End Using
    End Sub

    ''' <summary>
    ''' Builds an answer for Form4: it fills the three text boxes and presses BtOK.
    ''' </summary>
    Private Function Fill(ByVal jname As String, ByVal author As String, ByVal comment As String) As Action(Of Form)
        Return Sub(d)
                   Dim f4 As Form4 = CType(d, Form4)
                   f4.TextBox1.Text = jname
                   f4.TextBox2.Text = author
                   f4.TextBox3.Text = comment
                   f4.BtOK.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' A submission save writes the usual file up to [end] and then one #send line each for the
    ''' three Form4 fields.
    ''' </summary>
    <Fact>
    Public Sub SaveForSubmissionAddsTheSendLines()
        Dim p As String = TempFile(".cbe")
        Using f = Shown(Of Form1)()
            Answer(Fill("tank", "me", "hello"), PickFile(p))
            f.MenuSaveSend.PerformClick()
            AllAnswered()
        End Using
        Dim lines() As String = File.ReadAllLines(p)
        Assert.Equal("#cbtcharadata", lines(0))
        Assert.Equal({"[end]", "#send:jname=tank", "#send:author=me", "#send:comment=hello"}, lines.Skip(lines.Length - 4))
    End Sub

    ''' <summary>
    ''' With a blank author, no file dialog opens. Only the Form4 answer is queued, so a file dialog
    ''' would close unasked and fail the test when the form is disposed.
    ''' </summary>
    <Fact>
    Public Sub SaveForSubmissionWithABlankFieldSavesNothing()
        Using f = Shown(Of Form1)()
            Answer(Fill("tank", "", "hello"))
            f.MenuSaveSend.PerformClick()
            AllAnswered()
        End Using
    End Sub

    <Fact>
    Public Sub GroupDataIsSavedWithNameAuthorAndPicture()
        Dim p As String = TempFile(".cbd")
        Dim preview As Color
        Using f = Shown(Of Form1)()
            ' Form3 loads the red picture with BtFromFile and saves to p with BtOK. A second
            ' BtFromFile with a blue picture changes the PBCS preview, which is read before the
            ' form is closed. The saved file keeps red.
            Answer(Sub(d)
                       Dim f3 As Form3 = CType(d, Form3)
                       f3.TextBox1.Text = "set1"
                       f3.TextBox2.Text = "me"
                       f3.BtFromFile.PerformClick()
                       f3.BtOK.PerformClick()
                       f3.BtFromFile.PerformClick()
                       preview = CType(f3.PBCS.Image, Bitmap).GetPixel(0, 0)
                       f3.Close()
                   End Sub, PickFile(Picture(15, 15, Color.Red)), PickFile(p), PickFile(Picture(15, 15, Color.Blue)))
            f.MenuCS.PerformClick()
            AllAnswered()
        End Using
        Assert.Equal(Color.Blue.ToArgb, preview.ToArgb)
        Dim lines() As String = File.ReadAllLines(p)
        Assert.Equal({"#cbtgroupdata", "name=set1", "author=me", "picwh=015015"}, lines.Take(4))
        ' The first decoded row is fifteen "qaa" codes, red at 255, 0 and 0, then fifteen "aaa"
        ' codes, black, before the "/".
        Assert.StartsWith(String.Concat(Enumerable.Repeat("qaa", 15)) & String.Concat(Enumerable.Repeat("aaa", 15)) & "/", DecPic(Mid(lines(4), 5), 30, 15))
    End Sub

    <Fact>
    Public Sub AboutTellsTheVersions()
        Using f = Shown(Of Form1)()
            Answer(Press("OK"))
            f.MenuVer.PerformClick()
            AllAnswered()
            Assert.Equal("chibitank chara editor 2.01" & vbCrLf & "Copyright(c) 2004 Talvizo Zalmelia" & vbCrLf & vbCrLf & "cbtchedlist ver : 2", Said(Said.Count - 1))
        End Using
    End Sub

    <Fact>
    Public Sub TestHandsTheCharacterToTheGameAndDeletesItAfter()
        Using f = Shown(Of Form1)()
            TestRunsTheGame(f, f.MenuTest, "chtest.cbd", "#cbtcharadata")
        End Using
    End Sub

    <Fact>
    Public Sub GameVersionRunsTheGameAndAMissingGameIsToldOf()
        ' The game file sits in the startup folder. While it is moved away, MenuTest shows the
        ' not-found message, and the Finally block moves it back so the fixture can delete it
        ' later.
        Dim game As String = Path.Combine(Application.StartupPath, "cbtank.exe")
        Using f = Shown(Of Form1)()
            ' MenuVerMain disables the form while the game runs and enables it again when the game
            ' ends.
            f.MenuVerMain.PerformClick()
            Assert.False(f.Enabled)
            WaitFor(Function() f.Enabled)
            File.Move(game, game & ".away")
            Try
                Answer(Press("OK"))
                f.MenuTest.PerformClick()
                AllAnswered()
            Finally
                File.Move(game & ".away", game)
            End Try
            Assert.Equal("cbtank.exeが見つかりません。" & vbCrLf & "エディタと同じフォルダに置いて下さい。", Said(Said.Count - 1))
        End Using
    End Sub
End Class
