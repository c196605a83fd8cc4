Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Reflection

' The tests share the editors' module state, so they run one at a time in one collection.
<CollectionDefinition("editors")>
Public Class EditorsCollection
    Implements ICollectionFixture(Of Folder)
End Class

''' <summary>
''' The editors read their lists from Application.StartupPath, which in a test run is the test
''' host's folder: the lists and the cbtank.exe stand-in are put there for the run.
''' </summary>
Public Class Folder
    Implements IDisposable

    Private Shared ReadOnly Files() As String = {"list.cbl", "conv.cbl", "stglist.cbl", "cbtank.exe"}

    Public Sub New()
        For Each f In Files
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), Path.Combine(Application.StartupPath, f), True)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Files
            File.Delete(Path.Combine(Application.StartupPath, f))
        Next
    End Sub
End Class

''' <summary>
''' Drives the editors as a person would. Each modal dialog that the code opens (a message box,
''' a file or colour dialog, a form of the editor) is answered from a timer, in the order given.
''' </summary>
Public Module Drive

    ''' <summary>The texts of the message boxes answered so far.</summary>
    Public Said As New List(Of String)
    ''' <summary>The dialogs that opened with no answer given for them; they are closed.</summary>
    Private ReadOnly unasked As New List(Of String)
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly answered As New List(Of Form)

    ''' <summary>
    ''' Shows a new form of the editor, so that its Load runs, and answers dialogs until the form
    ''' is disposed; then a dialog that was given no answer fails the test.
    ''' </summary>
    Public Function Shown(Of T As {Form, New})() As T
        Dim f As New T
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf Tick
        AddHandler f.Disposed, Sub()
                                   timer.Dispose()
                                   answers.Clear()
                                   answered.Clear()
                                   Dim left() As String = unasked.ToArray()
                                   unasked.Clear()
                                   Assert.Empty(left)
                               End Sub
        timer.Start()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Sub Answer(ByVal ParamArray replies() As Action(Of Form))
        For Each r In replies
            answers.Enqueue(r)
        Next
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        answered.RemoveAll(Function(f) Not f.Visible)
        Dim dlg As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dlg Is Nothing OrElse answered.Contains(dlg) Then Return
        answered.Add(dlg)
        Dim field As FieldInfo = dlg.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim text As String = If(field Is Nothing, dlg.Text, CStr(field.GetValue(dlg)))
        If answers.Count = 0 Then
            unasked.Add(text)
            dlg.BeginInvoke(New Action(AddressOf dlg.Close))
            Return
        End If
        If field IsNot Nothing Then Said.Add(text)
        ' Answered after the tick, so that a dialog which the answer opens gets the next one.
        dlg.BeginInvoke(answers.Dequeue(), dlg)
    End Sub

    ''' <summary>Waits until every answer was given, and no dialog opened unasked.</summary>
    Public Sub AllAnswered()
        WaitFor(Function() answers.Count = 0 OrElse unasked.Count > 0)
        Assert.Empty(unasked)
    End Sub

    Public Sub WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until done()
            Assert.True(Now < until, "timed out after: " & String.Join(" | ", Said.Concat(unasked)))
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Clicks the Test menu: the editor saves the named test file in its folder, waits disabled
    ''' while the game runs with it, then deletes it.
    ''' </summary>
    Public Sub TestRunsTheGame(ByVal f As Form, ByVal menu As MenuItem, ByVal name As String, ByVal header As String)
        Dim test As String = Path.Combine(Application.StartupPath, name)
        menu.PerformClick()
        Assert.False(f.Enabled)
        Assert.StartsWith(header, File.ReadAllText(test))
        WaitFor(Function() f.Enabled)
        Assert.False(File.Exists(test))
    End Sub

    Public Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f) Controls(f).OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Function

    ''' <summary>Types the path into a file dialog and presses Open or Save.</summary>
    Public Function PickFile(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   Dim box As FieldInfo = GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance)
                   CType(box.GetValue(Owner(f)), ComboBox).Text = path
                   Controls(f).OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    Public Function PickColor(ByVal c As Color) As Action(Of Form)
        Return Sub(f)
                   CType(Owner(f), ColorDialog).Color = c
                   Press("OK")(f)
               End Sub
    End Function

    Private Function Owner(ByVal f As Form) As CommonDialog
        Return CType(f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), CommonDialog)
    End Function

    Public Function Controls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(Controls(k)))
    End Function

    ''' <summary>Raises a mouse event of the control, as the left button would.</summary>
    Public Sub Mouse(ByVal c As Control, ByVal evt As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("On" & evt, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    Public Function TempFile(ByVal ext As String) As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
    End Function

    ''' <summary>Saves a bitmap of w by h filled with c.</summary>
    Public Function Picture(ByVal w As Integer, ByVal h As Integer, ByVal c As Color) As String
        Return Picture(w, h, c, c)
    End Function

    ''' <summary>Saves a bitmap of w by h filled with c, with the colour dot at the points given.</summary>
    Public Function Picture(ByVal w As Integer, ByVal h As Integer, ByVal c As Color, ByVal dot As Color, ByVal ParamArray at() As Point) As String
        Dim p As String = TempFile(".bmp")
        Using b As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(c)
            End Using
            For Each pt In at
                b.SetPixel(pt.X, pt.Y, dot)
            Next
            b.Save(p, Imaging.ImageFormat.Bmp)
        End Using
        Return p
    End Function
End Module
