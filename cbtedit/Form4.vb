Option Explicit On

Public Class Form4
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The three texts are copied as typed, empty ones included, into public variables of the
    ''' cbteditf module.
    ''' </summary>
    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        ' Form1 saves only when all three are filled.
        csendjname = Me.TextBox1.Text
        csendauthor = Me.TextBox2.Text
        csendcomm = Me.TextBox3.Text
        Me.Close()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        ' Cancel leaves csendjname, csendauthor and csendcomm with their previous values.
        Me.Close()
    End Sub
End Class
