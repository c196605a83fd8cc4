''' <summary>
''' Holds the shared state of a stage editor and draws a preview of the stage into the stprev
''' bitmap. The state is the map colours, the water line and wave height, 15 ground and ceiling
''' column heights, and the list arrays filled from a setting list. ResetMap sets defaults, then
''' calls ClsWBc for background and water and ClsWGnd for the ground over them, and refreshes the
''' form's picture box. DrawOutLine draws the same lines in fixed colours instead. stprev and
''' CommForm1 must be assigned before any drawing call or ResetMap. GetDiv cuts one field out of
''' slash-separated text.
''' </summary>
Module cbtstedit
    Public CommForm1 As Form1
    Public Const ver As String = "1.00"
    ''' <summary>
    ''' Arrays sized with this bound run from 0 to 64, so they have 65 slots.
    ''' </summary>
    Public Const LIST_MAX As Integer = 64
    Public Const OPTION_GND As Integer = 0
    Public Const OPTION_UGND As Integer = 1
    Public Const OPTION_WTL As Integer = 2
    Public Const OPTION_WTH As Integer = 3
    Public Const FILTER_CBS As String = "chibitank ｽﾃｰｼﾞﾌｧｲﾙ (*.cbs)|*.cbs"
    Public Const FILTER_ALL As String = "全てのﾌｧｲﾙ (*.*)|*.*"
    Public Const SCRW As Integer = 239
    Public Const SCRH As Integer = 148
    Public Structure cbtstage
        Dim bgc As Color
        Dim gndc As Color
        Dim gndbc As Color
        Dim wtc As Color
        Dim wtbc As Color
        Dim wtl As Integer
        Dim wvh As Integer
    End Structure
    Public ob(3) As RadioButton
    Public stprev As Bitmap  'mainstage replica
    Public map As cbtstage   'mapinfo
    Public apppath As String
    Public pbnumb, pbprevb As Bitmap
    ''' <summary>
    ''' Each row describes one setting: column 0 is its type, 1 the label shown in the list box, 2
    ''' the key written to stage files, 3 display text and 4 the default value.
    ''' </summary>
    Public chml(LIST_MAX, 16) As String
    ''' <summary>
    ''' Current value of each setting row, indexed like the rows of chml.
    ''' </summary>
    Public chmv(LIST_MAX) As String
    Public strlist(LIST_MAX) As String
    Public listver As String
    '----------------------------------------------------------
    Public gnd(14) As Integer
    ''' <summary>
    ''' Bottom edge of each ceiling column, used with the same 16-pixel columns as gnd.
    ''' </summary>
    Public ugnd(14) As Integer
    '----------------------------------------------------------
    Public Sub ClsWBc()
        ' Drawing goes straight into the shared preview bitmap, so stprev must already exist.
        Dim g As Graphics = Graphics.FromImage(stprev)
        Dim lpen As Pen = New Pen(map.bgc)
        Dim fb As SolidBrush = New SolidBrush(map.bgc)
        g.FillRectangle(fb, New Rectangle(0, 0, SCRW, SCRH))
        fb.Color = map.wtc
        ' Water fills from the wave crest down to the bottom. With the defaults 74 and 15 it
        ' starts at y=59, and the lines fall at 59, 74 and 89.
        g.FillRectangle(fb, New Rectangle(0, map.wtl - map.wvh, SCRW, SCRH - (map.wtl - map.wvh)))
        lpen.Color = map.wtbc
        g.DrawLine(lpen, 0, map.wtl, SCRW, map.wtl)
        g.DrawLine(lpen, 0, map.wtl + map.wvh, SCRW, map.wtl + map.wvh)
        g.DrawLine(lpen, 0, map.wtl - map.wvh, SCRW, map.wtl - map.wvh)
        g.Dispose()
        lpen.Dispose()
        fb.Dispose()
    End Sub
    '----------------------------------------------------------
    Public Sub ClsWGnd()
        Dim g As Graphics = Graphics.FromImage(stprev)
        Dim i As Integer
        Dim lpen As Pen = New Pen(Color.White)
        Dim fb As SolidBrush = New SolidBrush(Color.White)
        lpen.Color = map.gndc
        fb.Color = map.gndc
        For i = 0 To 14
            ' Ground fills from just below its height down to the bottom edge, and ceiling from
            ' the top down to 2 above ugnd.
            g.FillRectangle(fb, i * 16, gnd(i) + 1, 16, SCRH - gnd(i) - 1)
            g.FillRectangle(fb, i * 16, 0, 16, ugnd(i) - 2)
        Next i
        lpen.Color = map.gndbc
        For i = 0 To 14
            ' Horizontal edge of each column, placed at the same offsets as the fills above: one
            ' below gnd and two above ugnd.
            g.DrawLine(lpen, (i) * 16, gnd(i) + 1, (i + 1) * 16, gnd(i) + 1)
            g.DrawLine(lpen, (i) * 16, ugnd(i) - 2, (i + 1) * 16, ugnd(i) - 2)
        Next i
        ' Only 14 column boundaries exist, so this stops at 13 to keep gnd(i + 1) within the
        ' array.
        For i = 0 To 13
            ' Vertical steps join neighbouring columns at their shared x, so differing heights
            ' form a closed outline.
            g.DrawLine(lpen, (i + 1) * 16, gnd(i) + 1, (i + 1) * 16, gnd(i + 1) + 1)
            g.DrawLine(lpen, (i + 1) * 16, ugnd(i) - 2, (i + 1) * 16, ugnd(i + 1) - 2)
        Next i
        g.Dispose()
        lpen.Dispose()
        fb.Dispose()
    End Sub
    '----------------------------------------------------------
    Public Sub DrawOutLine()
        ' Uses the same geometry as ClsWGnd and ClsWBc, but draws black ground lines and blue
        ' water lines on white and ignores the map colours.
        Dim g As Graphics = Graphics.FromImage(stprev)
        Dim i As Integer
        Dim lpen As Pen = New Pen(Color.White)
        Dim fb As SolidBrush = New SolidBrush(Color.White)
        g.FillRectangle(fb, New Rectangle(0, 0, SCRW, SCRH))
        lpen.Color = Color.Black
        For i = 0 To 14
            g.DrawLine(lpen, (i) * 16, gnd(i) + 1, (i + 1) * 16, gnd(i) + 1)
            g.DrawLine(lpen, (i) * 16, ugnd(i) - 2, (i + 1) * 16, ugnd(i) - 2)
        Next i
        For i = 0 To 13
            g.DrawLine(lpen, (i + 1) * 16, gnd(i) + 1, (i + 1) * 16, gnd(i + 1) + 1)
            g.DrawLine(lpen, (i + 1) * 16, ugnd(i) - 2, (i + 1) * 16, ugnd(i + 1) - 2)
        Next i
        lpen.Color = Color.Blue
        g.DrawLine(lpen, 0, map.wtl, SCRW, map.wtl)
        lpen.Color = Color.SkyBlue
        g.DrawLine(lpen, 0, map.wtl + map.wvh, SCRW, map.wtl + map.wvh)
        g.DrawLine(lpen, 0, map.wtl - map.wvh, SCRW, map.wtl - map.wvh)
        g.Dispose()
        lpen.Dispose()
        fb.Dispose()
    End Sub
    '----------------------------------------------------------
    Public Sub ResetMap()
        Dim i As Integer
        For i = 0 To 14
            ' 118 gives flat ground at every column, filled from y=119 down.
            gnd(i) = 118
            ugnd(i) = 0
        Next i
        map.bgc = Color.White
        map.gndc = Color.Gray
        map.gndbc = Color.Black
        map.wtc = Color.SkyBlue
        map.wtbc = Color.Blue
        map.wtl = 74
        map.wvh = 15
        ' Background and water must be drawn first; ClsWGnd paints the ground over them, and
        ' reversing the order would hide the ground.
        ClsWBc()
        ClsWGnd()
        ' CommForm1 must be set before this runs.
        CommForm1.PictureBox1.Refresh()
    End Sub
    '----------------------------------------------------------
    Public Function GetDiv(ByVal lstr As String, ByVal ord As Integer) As String
        ' ctr marks where the current field starts and j counts the slashes seen so far.
        ' GetDiv("a/bc/d", 2) meets slashes at 2 and 5 and returns Mid(s, 3, 2), which is "bc".
        ' With ord 0 the loop never runs and "" is returned.
        Dim ctr As Integer = 1
        Dim i, j As Integer
        While Not (i = Len(lstr) Or j = ord)
            i += 1
            If Mid(lstr, i, 1) = "/" Then
                j += 1
                If j = ord Then Return (Mid(lstr, ctr, i - ctr))
                ctr = i + 1
            End If
        End While
        ' Reached when the text runs out before ord slashes, so the rest of the text after the
        ' last slash is returned.
        Return (Mid(lstr, ctr, i - ctr + 1))
    End Function
    '----------------------------------------------------------
End Module
