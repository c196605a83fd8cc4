Imports cbtedit.cbteditf

' The rules that the editors' files rest on.
Public Class RuleTests

    ''' <summary>
    ''' GetDiv counts "/"-separated fields from 1. An index past the end gives the last field, so 3
    ''' and 5 both give "c" for "a/b/c" in both editors.
    ''' </summary>
    <Fact>
    Public Sub GetDivPastTheLastFieldGivesTheLast()
        Assert.Equal({"b", "c", "c"}, {GetDiv("a/b/c", 2), GetDiv("a/b/c", 3), GetDiv("a/b/c", 5)})
        Assert.Equal({"b", "c"}, {cbtstedit.cbtstedit.GetDiv("a/b/c", 2), cbtstedit.cbtstedit.GetDiv("a/b/c", 5)})
    End Sub

    ''' <summary>
    ''' EncPic writes a run as its letter and a two-digit count of at most 99, so 150 a's become a99
    ''' and a51, and a single letter has no count. DecPic reverses this, putting "/" between rows.
    ''' </summary>
    <Fact>
    Public Sub PictureCodeCutsRunsAt99AndDecodesThem()
        Assert.Equal("a99a51b", EncPic(New String("a"c, 150) & "b"))
        Assert.Equal("a99", EncPic(New String("a"c, 99)))
        Assert.Equal(New String("a"c, 150) & "b", DecPic("a99a51b", 151, 1))
        Assert.Equal("aaa/bc", DecPic("a03/bc", 3, 2))
    End Sub

    ''' <summary>
    ''' A channel of 200 encodes as n, and n decodes to 208, so channels come back rounded to steps.
    ''' </summary>
    <Fact>
    Public Sub ColourCodeRoundsToSteps()
        Assert.Equal("naq", GetHKRGB(RGB(200, 0, 255)))
        Assert.Equal(Color.FromArgb(255, 208, 0, 255), DecHKEX("naq"))
        Assert.Equal(Color.FromArgb(255, 208, 0, 255), cbtstedit.cbtsteditf.DecHKEX("naq"))
    End Sub

    ''' <summary>
    ''' Plus0 pads integers with zeros up to the width, counting a minus sign, and leaves longer
    ''' numbers and decimals as they are.
    ''' </summary>
    <Fact>
    Public Sub Plus0CountsTheSignInTheWidth()
        Assert.Equal({"-05", "007", "1234", "1.5", "-1.5"}, {Plus0(-5, 3), Plus0(7, 3), Plus0(1234, 3), Plus0(1.5, 3), Plus0(-1.5, 3)})
        Assert.Equal({"-05", "-99"}, {cbtstedit.cbtsteditf.Plus0(-5, 3), cbtstedit.cbtsteditf.Plus0(-99, 2)})
    End Sub

    ''' <summary>
    ''' &amp;h0080FF and #FF8000 both give 33023, which is 255 + 128 * 256. The &amp;h form is
    ''' therefore read in blue-green-red order and the # form in red-green-blue order; a plain
    ''' number passes through unchanged.
    ''' </summary>
    <Fact>
    Public Sub LoadColorReadsBothNotations()
        Assert.Equal({"33023", "33023", "123"}, {LoadColor("&h0080FF"), LoadColor("#FF8000"), LoadColor("123")})
        Assert.Equal({"33023", "33023"}, {cbtstedit.cbtsteditf.LoadColor("&H0080FF"), cbtstedit.cbtsteditf.LoadColor("#FF8000")})
    End Sub
End Class
