Option Explicit On

Public Class Form2
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Only the first Form2 built is stored in cbteditf.CommForm2, and later instances leave
        ' that reference alone.
        If cbteditf.CommForm2 Is Nothing Then
            cbteditf.CommForm2 = Me
        End If
    End Sub

    ''' <summary>
    ''' ChB is shared module state and is filled here on Load, so BtOK_Click depends on Load having
    ''' run first.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ChB(i) is the box of turret i.
        ChB(0) = CheckBox1
        ChB(1) = CheckBox2
        ChB(2) = CheckBox3
        ChB(3) = CheckBox4
        ChB(4) = CheckBox5
        ChB(5) = CheckBox6
        ChB(6) = CheckBox7
        ChB(7) = CheckBox8
        ChB(8) = CheckBox9
        ChB(9) = CheckBox10
    End Sub

    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        Dim i As Integer
        ' Form1 copies to every turret whose gcopy is set.
        For i = 0 To 9
            ' All ten gcopy flags are overwritten, so an unchecked box clears an earlier
            ' selection.
            gcopy(i) = ChB(i).Checked
        Next
        Me.Close()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        ' Cancel leaves gcopy untouched, so the flags keep their previous values.
        Me.Close()
    End Sub
End Class
