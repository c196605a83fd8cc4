' Lets the user build a 15x15 picture from the clipboard or an image file, choose a transparent
' color, and save it as a text data file. The shared bitmap cspb is 30x15: loads draw only into
' its left 15 columns, and on save the right 15 columns become a black-and-white mask. Button1
' starts a color-picking mode that disables the other controls until the left button is released
' over PBCS. BtOK builds the picture-plus-mask bitmap, writes it through SaveCS, then shows that
' bitmap as the new preview.
Option Explicit On

Imports System.IO

Public Class Form3
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Preview bitmap, 30 wide and 15 tall, shared by the load, pick, save and paint handlers.
    ''' </summary>
    Dim cspb As Bitmap
    ''' <summary>
    ''' True only from a Button1 click until a left-button release on PBCS; it gates color sampling.
    ''' </summary>
    Dim gettrpc As Boolean
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cspb = New Bitmap(30, 15)
        PBCS.Image = cspb
    End Sub

    Private Sub BtFromCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFromCB.Click
        Dim ido As IDataObject = Clipboard.GetDataObject()
        Dim buf As Image = CType(ido.GetData(DataFormats.Bitmap), Image)
        If buf Is Nothing Then
        Else
            Dim g As Graphics = Graphics.FromImage(cspb)
            ' Copies only the source's top-left 15x15 pixels to (0,0); the rest of cspb keeps its
            ' earlier contents.
            g.DrawImage(buf, 0, 0, New Rectangle(0, 0, 15, 15), GraphicsUnit.Pixel)
            g.Dispose()
            PBCS.Refresh()
        End If
    End Sub

    Private Sub BtFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFromFile.Click
        Dim ofd As New OpenFileDialog()
        ofd.Filter = FILTER_BMP & "|" & FILTER_ALL
        If ofd.ShowDialog() = DialogResult.OK Then
            Dim g As Graphics = Graphics.FromImage(cspb)
            Dim img As Image = Image.FromFile(ofd.FileName)
            g.DrawImage(img, 0, 0, New Rectangle(0, 0, 15, 15), GraphicsUnit.Pixel)
            ' Disposing the loaded image releases the file that Image.FromFile keeps open.
            img.Dispose()
            g.Dispose()
            PBCS.Refresh()
        End If
    End Sub

    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        Dim sfd As New SaveFileDialog()
        sfd.Filter = FILTER_CBD
        sfd.OverwritePrompt = True
        sfd.DefaultExt = "cbd"
        If sfd.ShowDialog() = DialogResult.OK Then
            Dim trpc As Color
            trpc = PBTrpC.BackColor
            Dim setpic As New Bitmap(30, 15)
            Dim temp As Color
            Dim x, y As Integer
            ' Example: if pixel (3,2) matches the transparent color, (3,2) and (18,2) become
            ' white; otherwise (3,2) keeps its color and (18,2) becomes black. ToArgb compares
            ' alpha too, so only exact matches count.
            For y = 0 To 14
                For x = 0 To 14
                    temp = cspb.GetPixel(x, y)
                    If temp.ToArgb = trpc.ToArgb Then
                        setpic.SetPixel(x, y, Color.White)
                        setpic.SetPixel(x + 15, y, Color.White)
                    Else
                        setpic.SetPixel(x, y, temp)
                        setpic.SetPixel(x + 15, y, Color.Black)
                    End If
                Next
            Next
            Call SaveCS(sfd.FileName, setpic)
            ' The preview now holds the masked result, so a second save reads the left half with
            ' transparent pixels already turned white.
            cspb = setpic
            PBCS.Image = cspb
        End If
    End Sub

    Private Sub PBTrpC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PBTrpC.Click
        Dim cd As New ColorDialog()
        cd.Color = PBTrpC.BackColor
        If cd.ShowDialog() = DialogResult.OK Then
            PBTrpC.BackColor = cd.Color
        End If
    End Sub

    Private Sub SaveCS(ByVal fpath As String, ByRef cspic As Bitmap)
        Try
            Dim wsr As New StreamWriter(fpath)
            wsr.WriteLine("#cbtgroupdata")
            wsr.WriteLine("name=" & Me.TextBox1.Text)
            wsr.WriteLine("author=" & Me.TextBox2.Text)
            ' The size line is a fixed value, while the picture data covers the full 30x15 bitmap
            ' through the cbteditf helpers.
            wsr.WriteLine("picwh=015015")
            wsr.WriteLine("pic=" & cbteditf.EncPic(cbteditf.GetPicData(cspic, 30, 15)))
            wsr.WriteLine("[end]")
            wsr.Close()
        Catch e As Exception
            MsgBox("ｷｬﾗｾｯﾄｸﾞﾙｰﾌﾟﾃﾞｰﾀ保存時にｴﾗｰが発生しました。" & vbCrLf & Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        gettrpc = True
        Me.Button1.Enabled = False
        Me.BtFromCB.Enabled = False
        Me.BtFromFile.Enabled = False
        Me.BtOK.Enabled = False
        Me.BtCancel.Enabled = False
        Me.TextBox1.Enabled = False
    End Sub

    Private Sub PBCS_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBCS.MouseMove
        If e.Button = MouseButtons.Left Then
            ' Mouse coordinates are used directly as bitmap pixels, and the bounds check keeps
            ' sampling inside the left picture half.
            If e.X >= 0 And e.X < 15 And e.Y >= 0 And e.Y < 15 And gettrpc = True Then
                PBTrpC.BackColor = cspb.GetPixel(e.X, e.Y)
            End If
        End If
    End Sub

    Private Sub PBCS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBCS.MouseDown
        If e.Button = MouseButtons.Left And gettrpc = True Then
            ' Sampling on press lets a plain click pick a color without any movement.
            PBCS_MouseMove(sender, e)
        End If
    End Sub

    Private Sub PBCS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBCS.MouseUp
        ' Releasing the left button ends picking mode and re-enables the controls Button1
        ' disabled.
        If e.Button = MouseButtons.Left And gettrpc = True Then
            gettrpc = False
            Me.Button1.Enabled = True
            Me.BtFromCB.Enabled = True
            Me.BtFromFile.Enabled = True
            Me.BtOK.Enabled = True
            Me.BtCancel.Enabled = True
            Me.TextBox1.Enabled = True
        End If
    End Sub

    Private Sub Form3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws the whole 30x15 bitmap, mask half included, at the form's own top-left corner.
        Dim g As Graphics = Me.CreateGraphics()
        g.DrawImage(cspb, 0, 0, New Rectangle(0, 0, 30, 15), GraphicsUnit.Pixel)
        g.Dispose()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
End Class
