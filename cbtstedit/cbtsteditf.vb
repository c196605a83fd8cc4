' Reads and writes stage files as "key=value" text lines, and loads the definition list that says
' which values a stage has. LoadList fills the definition rows in chml, sets each row's current
' value in chmv to the default taken from column 4, and collects raw lines into strlist after an
' "lsa" line. SaveStage writes every current value under its column-2 key, except for a few keys
' it packs into the combined fields dmggnd, playeralpha and windrange, and then writes the map
' colours and the ground and roof heights. LoadStage resets the same state and then reverses that
' packing. Both stage routines look rows up by key, so LoadList has to run before them.
Imports System.IO

Module cbtsteditf

    Public Sub SaveStage(ByVal fpath As String)
        Dim sw As StreamWriter
        Try
            Dim enbv As Integer
            Dim ntx As String
            sw = New StreamWriter(fpath)
            ' gd, pa and wA gather the parts of the three packed fields so that each field can be
            ' written as one line after the loop.
            Dim gd(5), pa(3), wA(2) As String
            sw.WriteLine("#cbtstagedata")
            sw.WriteLine("ver=" & listver)
            enbv = 0
            ' The loop ends at the first row whose column 0 is empty, or at LIST_MAX; rows typed
            ' "---" get no value from LoadList, so they are skipped.
            Do Until chml(enbv, 0) = "" Or enbv = LIST_MAX
                If chml(enbv, 0) <> "---" Then
                    Select Case chml(enbv, 2)
                        Case "dgonoff"
                            gd(0) = chmv(enbv)
                        Case "dgattifmove"
                            gd(1) = chmv(enbv)
                        Case "dgdmg"
                            gd(2) = chmv(enbv)
                        Case "dgexpsize"
                            gd(3) = chmv(enbv)
                        Case "dgexpc"
                            gd(4) = chmv(enbv)
                        Case "plaonoff"
                            pa(0) = chmv(enbv)
                        Case "plaper"
                            pa(1) = chmv(enbv)
                        Case "plac"
                            pa(2) = chmv(enbv)
                        Case "windanglemin"
                            wA(0) = chmv(enbv)
                        Case "windanglemax"
                            wA(1) = chmv(enbv)
                        Case Else
                            sw.WriteLine(chml(enbv, 2) & "=" & chmv(enbv))
                    End Select
                End If
                enbv += 1
            Loop
            ' LoadStage reads dmggnd back by position (two, two, two, two, then the rest), so
            ' gd(0) and gd(1) must each be two characters; e.g. "01","00",5,12,"255" gives
            ' "01000512255". CInt on an empty part throws, and the Catch below handles it.
            If gd(4) <> "" Then
                sw.WriteLine("dmggnd=" & _
                             gd(0) & gd(1) & Plus0(CInt(gd(2)), 2) & Plus0(CInt(gd(3)), 2) & gd(4))
            End If
            ' Layout is two characters of on/off, alpha padded to 3 digits, then the colour;
            ' LoadStage splits it at characters 2 and 5.
            If pa(2) <> "" Then
                sw.WriteLine("playeralpha=" & _
                             pa(0) & Plus0(CInt(pa(1)), 3) & pa(2))
            End If
            ' Each angle takes exactly 3 characters, the sign included (Plus0(-5,3) = "-05"),
            ' because LoadStage reads Left 3 and Right 3.
            If wA(1) <> "" Then
                sw.WriteLine("windrange=" & _
                Plus0(CInt(wA(0)), 3) & Plus0(CInt(wA(1)), 3))
            End If
            ' RGB packs R + G*256 + B*65536, so each colour is written as one decimal integer.
            sw.WriteLine("backcolor=" & RGB(map.bgc.R, map.bgc.G, map.bgc.B))
            sw.WriteLine("gndcolor=" & RGB(map.gndc.R, map.gndc.G, map.gndc.B))
            sw.WriteLine("gndbordercolor=" & RGB(map.gndbc.R, map.gndbc.G, map.gndbc.B))
            sw.WriteLine("wtcolor=" & RGB(map.wtc.R, map.wtc.G, map.wtc.B))
            sw.WriteLine("wtbordercolor=" & RGB(map.wtbc.R, map.wtbc.G, map.wtbc.B))
            ' Heights are stored measured from the bottom edge (SCRH minus the internal value),
            ' and LoadStage subtracts them from SCRH again.
            sw.WriteLine("wtline=" & (SCRH - map.wtl))
            sw.WriteLine("waveh=" & map.wvh)
            ntx = ""
            ' Fifteen ground points at 3 digits each make a 45-character field that LoadStage cuts
            ' back up by position.
            For enbv = 0 To 14
                ntx &= Plus0(SCRH - gnd(enbv), 3)
            Next
            sw.WriteLine("gnd=" & ntx)
            ntx = ""
            For enbv = 0 To 14
                ntx &= Plus0(ugnd(enbv), 3)
            Next
            sw.WriteLine("roof=" & ntx)
            sw.WriteLine("[end]")

            sw.Close()
        Catch ex As Exception
            ' sw stays Nothing if the StreamWriter constructor itself failed, hence the check.
            If Not sw Is Nothing Then sw.Close()
            MsgBox("ｽﾃｰｼﾞ保存中にｴﾗｰが発生しました。" & vbCrLf & _
                   Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Public Sub LoadStage(ByVal fpath As String)
        Try
            Dim s, c0, c1 As String
            Dim bv As Integer
            Dim hkc As Color
            ' The file is opened before the user confirms, so the reader is closed on the decline
            ' path.
            Dim sr As New StreamReader(fpath)
            Dim ver As Integer
            ' No, Cancel or closing the box all abort here, before any editor state is changed.
            If MsgBox("現在編集中のｽﾃｰｼﾞは破棄されてしまいますが、よろしいですか？", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation) <> MsgBoxResult.Yes Then sr.Close() : Exit Sub
            'ｸﾘｱ
            For bv = 0 To LIST_MAX
                ' Every value goes back to its list default first, so keys missing from the file
                ' keep their defaults.
                chmv(bv) = chml(bv, 4)
            Next
            ResetMap()
            CommForm1.TabControl1.SelectedIndex = 0

            ' The last pass runs with s = Nothing after end of file; DvEq then returns empty
            ' strings for it.
            Do
                s = sr.ReadLine
                If Left(s, 1) = "#" Then Continue Do
                If s = "[end]" Then Continue Do
                DvEq(s, c0, c1)
                Select Case c0
                    ' At this point the editor state has already been reset, so leaving here keeps
                    ' a cleared stage.
                    Case "stfilter"
                        If c1 = "b" Then
                            MsgBox("ﾐﾆｹﾞｰﾑ専用のｽﾃｰｼﾞは編集できません。", MsgBoxStyle.Exclamation)
                            sr.Close()
                            Exit Sub
                        End If
                    Case "ver"
                        ver = CDbl(c1)
                    Case "backcolor"
                        ' LoadColor yields R in the low byte, but FromArgb(Integer) reads the low
                        ' byte as blue, so R and B are swapped back and alpha is forced to 255;
                        ' e.g. a saved 255 first becomes blue and then red.
                        hkc = Color.FromArgb(255, Color.FromArgb(CInt(LoadColor(c1))))
                        hkc = Color.FromArgb(255, hkc.B, hkc.G, hkc.R)
                        map.bgc = hkc
                    Case "gndcolor"
                        hkc = Color.FromArgb(255, Color.FromArgb(CInt(LoadColor(c1))))
                        hkc = Color.FromArgb(255, hkc.B, hkc.G, hkc.R)
                        map.gndc = hkc
                    Case "gndbordercolor"
                        hkc = Color.FromArgb(255, Color.FromArgb(CInt(LoadColor(c1))))
                        hkc = Color.FromArgb(255, hkc.B, hkc.G, hkc.R)
                        map.gndbc = hkc
                    Case "wtcolor"
                        hkc = Color.FromArgb(255, Color.FromArgb(CInt(LoadColor(c1))))
                        hkc = Color.FromArgb(255, hkc.B, hkc.G, hkc.R)
                        map.wtc = hkc
                    Case "wtbordercolor"
                        hkc = Color.FromArgb(255, Color.FromArgb(CInt(LoadColor(c1))))
                        hkc = Color.FromArgb(255, hkc.B, hkc.G, hkc.R)
                        map.wtbc = hkc
                    Case "gnd"
                        ' Each point is a fixed 3-character slice; for bv = 2, Mid takes
                        ' characters 7 to 9.
                        For bv = 0 To 14
                            gnd(bv) = SCRH - CInt(Mid(c1, 1 + 3 * bv, 3))
                        Next
                    Case "roof"
                        For bv = 0 To 14
                            ugnd(bv) = CInt(Mid(c1, 1 + 3 * bv, 3))
                        Next
                    Case "wtline"
                        map.wtl = SCRH - CInt(c1)
                    Case "waveh"
                        map.wvh = CInt(c1)
                    Case "windrange"
                        ' GetV returns -1 for an unknown key, and indexing chmv(-1) throws into
                        ' the Catch below.
                        chmv(GetV("windanglemin")) = Left(c1, 3)
                        chmv(GetV("windanglemax")) = Right(c1, 3)
                    Case "dmggnd"
                        chmv(GetV("dgonoff")) = Left(c1, 2)
                        chmv(GetV("dgattifmove")) = Mid(c1, 3, 2)
                        chmv(GetV("dgdmg")) = Mid(c1, 5, 2)
                        chmv(GetV("dgexpsize")) = Mid(c1, 7, 2)
                        ' Everything after the first 8 characters is the colour, which is
                        ' normalised by LoadColor.
                        chmv(GetV("dgexpc")) = LoadColor(Right(c1, c1.Length - 8))
                    Case "playeralpha"
                        chmv(GetV("plaonoff")) = Left(c1, 2)
                        chmv(GetV("plaper")) = Mid(c1, 3, 3)
                        ' Files older than version 2 store alpha inverted; a stored 055 becomes
                        ' 200.
                        If ver < 2 Then
                            bv = GetV("plaper")
                            chmv(bv) = CStr(255 - CInt(chmv(bv)))
                        End If
                        chmv(GetV("plac")) = LoadColor(Right(c1, c1.Length - 5))
                    Case Else
                        ' A general key goes to the first row with the same column-2 key; "clr"
                        ' rows pass through LoadColor so that hex forms end up as decimal, and
                        ' lines with unknown keys are ignored.
                        For bv = 0 To LIST_MAX
                            If c0 = chml(bv, 2) Then
                                Select Case chml(bv, 0)
                                    Case "clr"
                                        chmv(bv) = LoadColor(c1)
                                    Case Else
                                        chmv(bv) = c1
                                End Select
                                Exit For
                            End If
                        Next

                End Select
            Loop Until s Is Nothing
            sr.Close()
            ClsWBc()
            ClsWGnd()
            CommForm1.PictureBox1.Refresh()
        Catch ex As Exception
            MsgBox("ｽﾃｰｼﾞ読み込み中にｴﾗｰが発生しました。" & vbCrLf & _
                   Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Public Sub LoadList(ByVal fpath As String)
        Try
            Dim cnt As Integer
            ' Encoding.Default reads the list in the system's ANSI code page, not UTF-8.
            Dim sr As New StreamReader(fpath, System.Text.Encoding.Default)
            Dim Buf, indata As String
            Dim bv As Integer
            Dim mode As Integer
            mode = 0
            cnt = 0
            CommForm1.ListBox1.Items.Clear()
            Buf = sr.ReadLine
            ' The version comes from the header line and is later written into saved stages by
            ' SaveStage.
            If GetDiv(Buf, 1) = "#cbtstgedlist_ver" Then
                listver = GetDiv(Buf, 2)
            End If
            Do
                Buf = sr.ReadLine
                indata = GetDiv(Buf, 1)
                Select Case mode
                    ' Mode 0 reads definition rows; the type in the first field decides how many
                    ' fields are copied into chml: 5 for "---", "str" and "clr", 6 for "lst" and 7
                    ' for the numeric types.
                    Case 0

                        With indata
                            Select Case indata
                                Case "---"
                                    For bv = 1 To 5
                                        chml(cnt, bv - 1) = GetDiv(Buf, bv)
                                    Next bv
                                    CommForm1.ListBox1.Items.Add(chml(cnt, 1))

                                Case "str", "clr"
                                    For bv = 1 To 5
                                        chml(cnt, bv - 1) = GetDiv(Buf, bv)
                                    Next bv
                                    CommForm1.ListBox1.Items.Add(chml(cnt, 1))
                                    ' Field 5 (column 4) is the default, and it becomes the
                                    ' current value.
                                    chmv(cnt) = chml(cnt, 4)
                                Case "nui", "nud", "ang", "crd"
                                    For bv = 1 To 7
                                        chml(cnt, bv - 1) = GetDiv(Buf, bv)
                                    Next bv
                                    CommForm1.ListBox1.Items.Add(chml(cnt, 1))
                                    chmv(cnt) = chml(cnt, 4)
                                Case "lst"
                                    For bv = 1 To 6
                                        chml(cnt, bv - 1) = GetDiv(Buf, bv)
                                    Next bv
                                    CommForm1.ListBox1.Items.Add(chml(cnt, 1))
                                    chmv(cnt) = chml(cnt, 4)
                                Case "lsa"
                                    ' After "lsa", every later line, including the final Nothing,
                                    ' is stored raw into strlist, counted again from 0.
                                    mode = 1
                                    cnt = 0
                                    Continue Do
                                Case Else
                                    ' Lines with an unknown type are skipped without using up a
                                    ' row index.
                                    Continue Do
                            End Select
                        End With
                        ' Column 3 has each "@" turned into a line break by SetCP3.
                        chml(cnt, 3) = SetCP3(chml(cnt, 3))
                        cnt += 1

                    Case 1

                        strlist(cnt) = Buf
                        cnt += 1

                End Select
            Loop Until Buf Is Nothing
            sr.Close()
        Catch ex As Exception
            MsgBox("基本ﾘｽﾄ読み取り時にｴﾗｰが発生しました。" & vbCrLf & _
                   Err.Description, MsgBoxStyle.Exclamation)
            End
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' The "&amp;h" form is read in blue-green-red order and the "#" form in red-green-blue order,
    ''' and both return the decimal RGB() value; "#FF8000" and "&amp;h0080FF" both give "33023". Any
    ''' other text comes back unchanged.
    ''' </summary>
    Public Function LoadColor(ByVal lstr As String) As String
        If LCase(Left(lstr, 2)) = "&h" Then
            LoadColor = CStr(RGB(CInt("&h" & Mid(lstr, 7, 2)), _
                                 CInt("&h" & Mid(lstr, 5, 2)), _
                                 CInt("&h" & Mid(lstr, 3, 2))))
        ElseIf Left(lstr, 1) = "#" Then
            LoadColor = CStr(RGB(CInt("&h" & Mid(lstr, 2, 2)), _
                                 CInt("&h" & Mid(lstr, 4, 2)), _
                                 CInt("&h" & Mid(lstr, 6, 2))))
        Else
            LoadColor = lstr
        End If
    End Function
    ''' <summary>
    ''' The first, second and last characters each map 'a' to 0 in steps of 16, capped at 255; 'q'
    ''' gives 256, which is clamped to 255.
    ''' </summary>
    Public Function DecHKEX(ByVal HKEX As String) As Color
        Dim lr, lg, lb As Integer
        lr = (Asc(Left(HKEX, 1)) - 97) * 16
        lg = (Asc(Mid(HKEX, 2, 1)) - 97) * 16
        lb = (Asc(Right(HKEX, 1)) - 97) * 16
        If lr > 255 Then lr = 255
        If lg > 255 Then lg = 255
        If lb > 255 Then lb = 255

        DecHKEX = Color.FromArgb(255, lr, lg, lb)
    End Function

    ''' <summary>
    ''' Splits at the first "=" only, so "a=b=c" gives "a" and "b=c"; a line with no "=" gives two
    ''' empty strings.
    ''' </summary>
    Public Sub DvEq(ByVal lstr As String, ByRef str1 As String, ByRef str2 As String)
        Dim divp As Integer
        divp = InStr(1, lstr, "=")
        If divp = 0 Then
            str1 = ""
            str2 = ""
        Else
            str1 = Left(lstr, divp - 1)
            str2 = Right(lstr, Len(lstr) - divp)
        End If
    End Sub

    ''' <summary>
    ''' Pads with leading zeros to keta characters, with a minus sign counting toward the width:
    ''' Plus0(7,3) = "007" and Plus0(-7,3) = "-07". Longer numbers are not cut, so Plus0(1234,3) =
    ''' "1234".
    ''' </summary>
    Public Function Plus0(ByVal v As Integer, ByVal keta As Integer) As String
        Dim ntx As String
        Dim enbi As Integer
        ntx = Math.Abs(v)
        If v < 0 Then
            For enbi = 1 To keta - ntx.Length - 1
                ntx = "0" & ntx
            Next
            Plus0 = "-" & ntx
            Exit Function
        End If
        For enbi = 1 To keta - ntx.Length
            ntx = "0" & ntx
        Next
        Plus0 = ntx
    End Function
    ''' <summary>
    ''' Works like the Integer overload on the text of the number, so Plus0(2.5,5) = "002.5".
    ''' </summary>
    Public Function Plus0(ByVal v As Double, ByVal keta As Integer) As String
        Dim ntx As String
        Dim enbi As Integer
        ntx = Math.Abs(v)
        If v < 0 Then
            For enbi = 1 To keta - ntx.Length - 1
                ntx = "0" & ntx
            Next
            Plus0 = "-" & ntx
            Exit Function
        End If
        For enbi = 1 To keta - ntx.Length
            ntx = "0" & ntx
        Next
        Plus0 = ntx
    End Function

    ''' <summary>
    ''' Replaces each "@" with CR+LF; ntx starts as Nothing, so an empty input returns Nothing.
    ''' </summary>
    Public Function SetCP3(ByVal beftx As String) As String
        Dim ntx As String
        Dim enbi As Integer
        For enbi = 1 To Len(beftx)
            If Mid(beftx, enbi, 1) = "@" Then
                ntx &= vbCrLf
            Else
                ntx &= Mid(beftx, enbi, 1)
            End If
        Next
        SetCP3 = ntx
    End Function

    ''' <summary>
    ''' Returns the first row whose column-2 key matches, or -1 when no row has that key.
    ''' </summary>
    Public Function GetV(ByVal keywd As String) As Integer
        Dim cnt As Integer
        For cnt = 0 To LIST_MAX
            If keywd = chml(cnt, 2) Then Return cnt
        Next
        Return -1
    End Function

End Module
