Imports System.IO
Imports cbtedit
Imports cbtedit.cbteditf

<Collection("editors")>
Public Class CharaEditorTests

    Private Function Row(ByVal key As String) As Integer
        Return GetV(key, 1)
    End Function

    <Fact>
    Public Sub StartReadsTheListsIntoTheTabs()
        Using f = Shown(Of Form1)()
            Assert.Equal(7, f.ListBox1.Items.Count)
            Assert.Equal("耐久力", f.ListBox1.Items(3))
            Assert.Equal(21, f.ListBox2.Items.Count)
            Assert.Equal(10, f.ComboBox1.Items.Count)
            Assert.Equal("2", listver)
            Assert.Equal("life", conv(0, 1))
            Assert.Equal("100", chmv(0, 0, GetV("life", 0)))
        End Using
    End Sub

    <Fact>
    Public Sub BodySettingsAreEditedByKind()
        Using f = Shown(Of Form1)()
            f.ListBox1.SelectedIndex = GetV("life", 0)
            Assert.True(f.PnNum.Visible)
            f.TBNum.Text = "5000"
            Assert.Equal("999", chmv(0, 0, GetV("life", 0)))
            f.TBNum.Text = "abc"
            Assert.Equal("999", chmv(0, 0, GetV("life", 0)))
            Mouse(f.PBNum, "MouseDown", -30, 2)
            Assert.Equal("1", chmv(0, 0, GetV("life", 0)))

            f.ListBox1.SelectedIndex = GetV("speed", 0)
            Mouse(f.PBNum, "MouseMove", f.PBNum.Width \ 2, 2)
            Assert.Equal("2.5", chmv(0, 0, GetV("speed", 0)))

            f.ListBox1.SelectedIndex = GetV("jumpang", 0)
            f.TBNum.Text = "400"
            Assert.Equal("359", chmv(0, 0, GetV("jumpang", 0)))

            f.ListBox1.SelectedIndex = GetV("name", 0)
            Assert.True(f.TBStr.Visible)
            f.TBStr.Text = "tank"
            Assert.Equal("tank", chmv(0, 0, GetV("name", 0)))

            f.ListBox1.SelectedIndex = GetV("move", 0)
            Assert.Equal(3, f.CBList.Items.Count)
            Assert.Equal("歩く", f.CBList.Text)
            f.CBList.SelectedIndex = 2
            Assert.Equal("2", chmv(0, 0, GetV("move", 0)))

            Answer(PickColor(Color.FromArgb(255, 0, 128)))
            f.ListBox1.SelectedIndex = GetV("bodyc", 0)
            AllAnswered()
            Assert.Equal(CStr(RGB(255, 0, 128)), chmv(0, 0, GetV("bodyc", 0)))
        End Using
    End Sub

    <Fact>
    Public Sub TestHandsTheCharacterToTheGameAndDeletesItAfter()
        Dim test As String = Path.Combine(Application.StartupPath, "chtest.cbd")
        Using f = Shown(Of Form1)()
            f.MenuTest.PerformClick()
            Assert.False(f.Enabled)
            Assert.StartsWith("#cbtcharadata", File.ReadAllText(test))
            WaitFor(Function() f.Enabled)
            Assert.False(File.Exists(test))
        End Using
    End Sub
End Class
