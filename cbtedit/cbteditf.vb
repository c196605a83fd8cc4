' Holds the editor's shared state, plus the routines that read item lists and key-rename tables
' and that save and load character files. LoadList fills chml with item definitions and seeds chmv
' with their defaults, and LoadConv fills conv. LoadChara relies on both: it renames old keys
' through ConvBefDvL and finds items with GetV. A character file is key=value text. It holds the
' body values, then a 30x120 picture packed as letters and runs, then ten "*n" turret sections.
' Loading first resets every value to its default, so keys missing from the file keep their
' defaults.
Option Explicit On

Public Module cbteditf

    '定数------------------------------------------
    Public Const ver As String = "2.01"
    ''' <summary>
    ''' Arrays sized with this bound hold LIST_MAX + 1 entries, indexes 0 to 64.
    ''' </summary>
    Public Const LIST_MAX = 64
    Public Const FILTER_CBB As String = "chibitank ｷｬﾗﾌｧｲﾙ (*.cbb)|*.cbb"
    Public Const FILTER_CBD As String = "chibitank ﾃﾞｰﾀﾌｧｲﾙ (*.cbd)|*.cbd"
    Public Const FILTER_BMP As String = "ﾋﾞｯﾄﾏｯﾌﾟ ﾌｧｲﾙ (*.bmp)|*.bmp"
    Public Const FILTER_ALL As String = "全てのﾌｧｲﾙ (*.*)|*.*"
    Public Const FILTER_CBE As String = "ｷｬﾗ応募用ﾌｧｲﾙ (*.cbe)|*.cbe"


    '変数------------------------------------------

    '各フォームへの参照
    Public CommForm1 As Form1
    Public CommForm2 As Form2

    ''' <summary>
    ''' Character picture with eight 15x15 frames stacked down columns 0 to 14, rows 0 to 119.
    ''' Loading also paints the mask into columns 15 to 29, so this bitmap must be at least 30
    ''' pixels wide.
    ''' </summary>
    Public ppic As Bitmap

    '基本リスト関係{基本/追加・1項目につき17個}
    Public LB(1) As ListBox
    Public TB(1) As TextBox
    ''' <summary>
    ''' Preview boxes, one per frame; DrawPPicP refreshes box n after copying frame n.
    ''' </summary>
    Public PBCh(7) As PictureBox
    Public ChB(9) As CheckBox
    ''' <summary>
    ''' Item definitions, indexed [list (0 body, 1 turret), item, field]. LoadList fills field 0
    ''' type, 1 display name, 2 key used in character files, 3 message, 4 default, and 5 and 6 the
    ''' extra fields of numeric and lst items.
    ''' </summary>
    Public chml(1, LIST_MAX, 16) As String

    '砲塔別値用{基本/追加,砲塔0～9,項目の数}
    Public chmv(1, 9, LIST_MAX) As String
    ''' <summary>
    ''' Raw lines that follow the lsa marker in the list file, kept whole and in file order.
    ''' </summary>
    Public strlist(LIST_MAX) As String

    '********************************
    '種類
    ' 0 区切りなし(その他)
    ' 1 非表示
    ' 2 文字列(編集不可)
    ' 3 数値(編集不可)
    ' 4 数値(増減幅)
    ' 5 数値(0～最大)
    ' 6 数値(最小～最大)
    ' 7 砲身方向
    ' 8 ラジオボタン(開閉式)(文字指定)
    ' 9 ラジオボタン(開閉式)(select/case)
    '10 文字列(オプション)
    '********************************

    '1項目目 : 2項目目変更時の参照カウンタ
    '2項目目 : 項目の順序(default)
    '3項目目 : 共通パラメータ(0/1) 00
    '4項目目 : メッセージ
    '5項目目 : 初期値（基本ﾘｽﾄ), default値(追加ﾘｽﾄ)
    '6項目目 : 最小値1
    '7項目目 : 最大値1
    '8項目目 : 種類2
    '9項目目 : 最小値2
    '10項目目: 最大値2
    '11項目目: 参照保存名1
    '12項目目: 参照保存名2
    '13項目目: オプション1
    '14項目目: オプション2
    '15項目目: 初期値からの変化量

    '16項目目: ヘルプファイルのタグNo
    'イメージリスト:0/ラベルリスト:1
    '17項目目: 初期非表示フラグ


    Public ppicp(7) As Bitmap
    Public ppicf As Integer = 0
    ''' <summary>
    ''' Enabled flag per turret, saved as use=true or use=false; SetGUse mirrors it into the turret
    ''' combo box.
    ''' </summary>
    Public guse(9) As Boolean
    ''' <summary>
    ''' Key rename pairs from LoadConv: column 0 is the key as found in a file, column 1 the key it
    ''' maps to.
    ''' </summary>
    Public conv(LIST_MAX, 1) As String
    Public gcopy(9) As Boolean
    Public gseli As Integer = 0
    ''' <summary>
    ''' Version from the list file header, written as ver= into every saved character.
    ''' </summary>
    Public listver As String

    Public csendauthor As String
    Public csendcomm As String
    Public csendjname As String

    '関数------------------------------------------
    Public Sub SaveChara(ByVal spath As String)
        Dim stw As System.IO.StreamWriter
        Try

            'ファイルを開く
            stw = New System.IO.StreamWriter(spath)
            ' Items are walked up to the count of ListBox1; entries whose type is --- are
            ' separators and are skipped.
            Dim itemi As Integer = CommForm1.ListBox1.Items.Count
            Dim acc As Integer

            ' Picture written to the file. Columns 0 to 14 carry colours, and columns 15 to 29
            ' carry a mask that is white where the pixel matched the transparency colour and black
            ' elsewhere.
            Dim ppic2 As New Bitmap(30, 120)

            Dim wtrp As Color
            wtrp = CommForm1.PBSelTrpColor.BackColor

            ' Turret values stored as fixed-width parts gather here: three for typev, and four
            ' each for x and y. Each group is written as one line once its last part is seen.
            Dim typev(2) As String
            Dim typex(3) As String
            Dim typey(3) As String

            ' トランスペアレントカラーの取得+保存
            stw.WriteLine("#cbtcharadata")
            ' RGB packs red in the low byte, so GetHKRGB emits the letters in red, green, blue
            ' order.
            stw.WriteLine("#edit:trpc=" & GetHKRGB(RGB(wtrp.R, wtrp.G, wtrp.B)))
            stw.WriteLine("ver=" & listver)

            ' Body values always come from slot 0 of list 0; the other slots of list 0 are not
            ' written.
            For acc = 0 To itemi - 1
                If chml(0, acc, 0) <> "---" Then
                    stw.WriteLine(chml(0, acc, 2) & "=" & chmv(0, 0, acc))
                End If
            Next

            '絵をファイルに保存
            stw.WriteLine("picwh=015015")

            Dim xpos As Integer
            Dim ypos As Integer
            For ypos = 0 To 119
                For xpos = 0 To 14
                    Dim wc As Color = ppic.GetPixel(xpos, ypos)
                    ' A transparent pixel becomes white over a white mask; LoadChara turns exactly
                    ' that pair back into the transparency colour. An opaque white pixel gets a
                    ' black mask and survives.
                    If wc.ToArgb = wtrp.ToArgb Then
                        ppic2.SetPixel(xpos, ypos, Color.White)
                        ppic2.SetPixel(xpos + 15, ypos, Color.White)
                    Else
                        ppic2.SetPixel(xpos, ypos, ppic.GetPixel(xpos, ypos))
                        ppic2.SetPixel(xpos + 15, ypos, Color.Black)
                    End If
                Next
            Next

            ' Each pixel becomes three letters, rows are joined by /, and EncPic packs repeats.
            ' Thirty white pixels give 90 q's, written as q90.
            stw.WriteLine("pic=" & EncPic(GetPicData(ppic2, 30, 120)))

            '砲塔に保存すべきデータをファイルに保存
            itemi = CommForm1.ListBox2.Items.Count
            Dim gacc As Integer
            For gacc = 0 To 9
                ' Each turret section starts with *n, which LoadChara uses to switch to list 1,
                ' slot n.
                stw.WriteLine("*" & gacc.ToString)
                stw.WriteLine("use=" & LCase(guse(gacc).ToString))
                Dim tmps As String
                For acc = 0 To itemi - 1
                    If chml(1, acc, 0) <> "---" Then
                        tmps = chml(1, acc, 2)
                        If tmps = "typev(1)" OrElse tmps = "typev(2)" OrElse tmps = "typev(3)" Then
                            ' The digit after typev( picks the part, so typev(2) fills typev(1).
                            ' Values are rounded to one decimal and padded to three characters: 1
                            ' gives 001, and 0.5 stays 0.5.
                            typev(CInt(Mid(chml(1, acc, 2), 7, 1)) - 1) = Plus0(Math.Round(CDbl(chmv(1, gacc, acc)), 1), 3)
                        ElseIf tmps = "x(1)" OrElse tmps = "x(2)" OrElse tmps = "x(3)" OrElse tmps = "x(4)" Then
                            ' x(n) and y(n) take the digit at position 3. Integers are padded to
                            ' three characters, with a minus sign using one of them: -5 gives -05.
                            typex(CInt(Mid(chml(1, acc, 2), 3, 1)) - 1) = Plus0(CInt(chmv(1, gacc, acc)), 3)
                        ElseIf tmps = "y(1)" OrElse tmps = "y(2)" OrElse tmps = "y(3)" OrElse tmps = "y(4)" Then
                            typey(CInt(Mid(chml(1, acc, 2), 3, 1)) - 1) = Plus0(CInt(chmv(1, gacc, acc)), 3)
                        Else
                            stw.WriteLine(chml(1, acc, 2) & "=" & chmv(1, gacc, acc))
                        End If
                    End If

                    ' This check runs after every item, so the line is written where typev(3)
                    ' appears; typev(1) and typev(2) must be listed before it. Clearing the last
                    ' part lets the next turret write its own line.
                    If typev(2) <> "" Then
                        stw.WriteLine("typev=" & typev(0) & typev(1) & typev(2))
                        typev(2) = ""
                    End If
                    ' For example, x values 3, -5, 10 and 0 give x=003-05010000.
                    If typex(3) <> "" Then
                        stw.WriteLine("x=" & typex(0) & typex(1) & typex(2) & typex(3))
                        typex(3) = ""
                    End If
                    If typey(3) <> "" Then
                        stw.WriteLine("y=" & typey(0) & typey(1) & typey(2) & typey(3))
                        typey(3) = ""
                    End If

                Next
            Next
            stw.WriteLine("[end]")
            stw.Close()

        Catch e As Exception
            ' The writer is still Nothing if opening the path failed.
            If Not stw Is Nothing Then stw.Close()
            MsgBox("ｷｬﾗﾌｧｲﾙ保存時にｴﾗｰが発生しました。" & vbCrLf & Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    'ｷｬﾗﾌｧｲﾙの読み込み
    Public Sub LoadChara(ByVal fpath As String)
        Try
            Dim sr As New System.IO.StreamReader(fpath)
            Dim s, c0, c1 As String
            Dim li, gi, acc, x, y As Integer
            ' The old turret direction of each turret, turned by SetDirct once the file is read.
            Dim dirct(9) As String

            ' Values that the file doesn't name keep the list defaults, as after File > New.
            For gi = 0 To 9
                For acc = 0 To LIST_MAX
                    chmv(0, gi, acc) = chml(0, acc, 4)
                    chmv(1, gi, acc) = chml(1, acc, 4)
                Next
                ' Every turret starts disabled, and SetGUse updates its combo box text.
                guse(gi) = False
                SetGUse(gi)
            Next
            ' The picture starts white, so a file without a pic line leaves a blank sheet.
            Dim g As Graphics = Graphics.FromImage(ppic)
            g.Clear(Color.White)
            g.Dispose()

            ' Body lines fill list 0, slot 0; a "*n" line starts turret n of list 1.
            li = 0
            gi = 0
            Do
                s = sr.ReadLine
                ' A line like *3 switches to turret 3, so later keys go to chmv(1, 3, item).
                If Left(s, 1) = "*" Then
                    li = 1
                    gi = CInt(Mid(s, 2))
                    Continue Do
                End If
                ' Splits at the first =, then replaces an old key with its renamed form from conv
                ' before dispatch.
                DvEq(s, c0, c1)
                ConvBefDvL(c0)
                Select Case c0
                    Case "#edit:trpc"
                        ' Three letters decode into a colour: qia gives (255,128,0). Saved files
                        ' write this line before pic, so the restore below uses the file's colour.
                        CommForm1.PBSelTrpColor.BackColor = DecHKEX(c1)
                    Case "pic"
                        ' DecPic expands the runs, and DrawWithPData paints 30 columns per row,
                        ' putting the mask in columns 15 to 29 of ppic.
                        DrawWithPData(DecPic(c1, 30, 120))
                        For y = 0 To 119
                            For x = 0 To 14
                                ' White over a white mask pixel was transparent when saved.
                                If (ppic.GetPixel(x + 15, y).ToArgb = Color.White.ToArgb) And (ppic.GetPixel(x, y).ToArgb = Color.White.ToArgb) Then
                                    ppic.SetPixel(x, y, CommForm1.PBSelTrpColor.BackColor)
                                End If
                            Next
                        Next
                    Case "use"
                        ' Reads use=true or use=false, as SaveChara writes it.
                        guse(gi) = CBool(c1)
                        SetGUse(gi)
                    Case "typev"
                        For acc = 1 To 3
                            ' Reads three 3-character parts at positions 1, 4 and 7; 0010.5002
                            ' gives 1, 0.5 and 2.
                            chmv(1, gi, GetV("typev(" & acc & ")", 1)) = CStr(CDbl(Mid(c1, acc * 3 - 2, 3)))
                        Next
                    Case "x", "y"
                        For acc = 1 To 4
                            ' Reads four 3-character integers. c0 is x or y, so the same code
                            ' fills x(1) to x(4) or y(1) to y(4).
                            chmv(1, gi, GetV(c0 & "(" & acc & ")", 1)) = CStr(CInt(Mid(c1, acc * 3 - 2, 3)))
                        Next
                    Case "dirct"
                        ' Only stored here, because the amin, amax and aspd values it converts may
                        ' come later in the same section.
                        dirct(gi) = c1
                    Case Else
                        ' A key not in the list gives -1 and is dropped. Colour items accept the
                        ' &h or # forms through LoadColor.
                        acc = GetV(c0, li)
                        If acc <> -1 Then
                            If chml(li, acc, 0) = "clr" Then
                                c1 = LoadColor(c1)
                            End If
                            chmv(li, gi, acc) = c1
                        End If
                End Select
            Loop Until s Is Nothing
            sr.Close()

            For gi = 0 To 9
                If dirct(gi) <> "" Then
                    ' The old amin, amax and aspd are read as numbers before the call, and the
                    ' same slots then receive the new values by reference.
                    SetDirct(dirct(gi), CInt(chmv(1, gi, GetV("amin", 1))), CInt(chmv(1, gi, GetV("amax", 1))), CInt(chmv(1, gi, GetV("aspd", 1))), _
                        chmv(1, gi, GetV("angle", 1)), chmv(1, gi, GetV("amin", 1)), chmv(1, gi, GetV("amax", 1)), chmv(1, gi, GetV("aspd", 1)), chmv(1, gi, GetV("alock", 1)))
                End If
            Next
            ' Copies the loaded frames into the preview bitmaps.
            DrawPPicP()
            CommForm1.TabControl1.SelectedIndex = 0

        Catch e As Exception
            MsgBox("ｷｬﾗﾌｧｲﾙ読み込み時にｴﾗｰが発生しました。" & vbCrLf & Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    'ﾘｽﾄﾌｧｲﾙの読み取り
    Public Sub LoadList(ByVal fpath As String)

        Try
            ' Read with the platform's default encoding rather than the reader's default.
            Dim sr As New System.IO.StreamReader(fpath, System.Text.Encoding.Default)

            Dim mode As Integer = 0
            Dim instr As String
            Dim indiv As String
            Dim flmm As Integer
            Dim acc As Integer = 0

            'ListBoxのｸﾘｱ
            LB(0).Items.Clear()
            LB(1).Items.Clear()

            'ヘッダー部読み込み
            instr = sr.ReadLine
            ' The header's first / field must be #cbtchedlist_ver for its second field to become
            ' listver; otherwise listver keeps its old value.
            If GetDiv(instr, 1) = "#cbtchedlist_ver" Then
                listver = GetDiv(instr, 2)
            End If

            '不要部分読み込み
            Do
                instr = sr.ReadLine
                indiv = GetDiv(instr, 1)

                ' Mode 0 fills the body list. After a gna line, mode 1 fills the turret list.
                ' After lsa, mode 2 copies raw lines into strlist.
                Select Case mode
                    Case 0, 1

                        Select Case indiv

                            ' Separators store five fields but no values, since chmv is not seeded
                            ' for them.
                            Case "---"
                                For flmm = 1 To 5
                                    chml(mode, acc, flmm - 1) = GetDiv(instr, flmm)
                                Next flmm
                                LB(mode).Items.Add(chml(mode, acc, 1))

                            ' Five fields: type, name, key, message and default. The default seeds
                            ' all ten slots.
                            Case "str", "clr"
                                For flmm = 1 To 5
                                    chml(mode, acc, flmm - 1) = GetDiv(instr, flmm)
                                Next flmm
                                LB(mode).Items.Add(chml(mode, acc, 1))
                                For flmm = 0 To 9
                                    chmv(mode, flmm, acc) = chml(mode, acc, 4)
                                Next flmm

                            ' Numeric kinds carry two more fields, stored at indexes 5 and 6.
                            Case "nui", "nud", "ang", "crd"
                                For flmm = 1 To 7
                                    chml(mode, acc, flmm - 1) = GetDiv(instr, flmm)
                                Next flmm
                                LB(mode).Items.Add(chml(mode, acc, 1))
                                For flmm = 0 To 9
                                    chmv(mode, flmm, acc) = chml(mode, acc, 4)
                                Next flmm

                            ' lst items carry one more field, stored at index 5.
                            Case "lst"
                                For flmm = 1 To 6
                                    chml(mode, acc, flmm - 1) = GetDiv(instr, flmm)
                                Next flmm
                                LB(mode).Items.Add(chml(mode, acc, 1))
                                For flmm = 0 To 9
                                    chmv(mode, flmm, acc) = chml(mode, acc, 4)
                                Next flmm

                            Case "gna"
                                mode = 1
                                acc = 0
                                Continue Do

                            Case "lsa"
                                mode = 2
                                acc = 0
                                Continue Do

                            ' A line with any other first field is skipped and uses no index.
                            Case Else
                                Continue Do

                        End Select
                        ' Runs for every stored item, turning each @ in the message into a line
                        ' break.
                        chml(mode, acc, 3) = SetCP3(chml(mode, acc, 3))
                        acc += 1
                    Case 2
                        strlist(acc) = instr
                        acc += 1
                End Select

            Loop While Not instr Is Nothing
            sr.Close()

            Exit Sub
        Catch e As Exception
            ' After the message, End stops the whole program, so an unreadable list is fatal.
            MsgBox("基本ﾘｽﾄ読み取り時にｴﾗｰが発生しました。" & vbCrLf & Err.Description, MsgBoxStyle.Exclamation)
            End
        End Try
    End Sub

    'ﾘｽﾄﾌｧｲﾙの読み取り
    Public Sub LoadConv(ByVal fpath As String)
        Try
            Dim sr As New System.IO.StreamReader(fpath)
            Dim indiv As String
            Dim acc As Integer = 0

            '不要部分読み込み
            Do
                indiv = sr.ReadLine()

                ' Stops once LIST_MAX + 1 pairs are stored.
                If acc > LIST_MAX Then
                    Exit Do
                ElseIf InStr(indiv, "/") <> 0 And Left(indiv, 1) <> "#" Then
                    conv(acc, 0) = GetDiv(indiv, 1)
                    conv(acc, 1) = GetDiv(indiv, 2)
                    acc += 1
                End If

            Loop While Not indiv Is Nothing
            sr.Close()
        Catch e As Exception
            ' As with LoadList, failure ends the program after the message.
            MsgBox("互換ﾘｽﾄ読み取り時にｴﾗｰが発生しました。" & vbCrLf & Err.Description, MsgBoxStyle.Exclamation)
            End
        End Try

    End Sub

    '=を境にstr1,str2に分ける
    Public Sub DvEq(ByVal lstr As String, ByRef str1 As String, ByRef str2 As String)

        Dim retv As Integer
        ' Splits at the first =, so a=b=c gives a and b=c; a line without = gives two empty
        ' strings.
        retv = InStr(1, lstr, "=")

        If retv = 0 Then
            str1 = ""
            str2 = ""
        Else
            str1 = Left(lstr, retv - 1)
            str2 = Right(lstr, Len(lstr) - retv)
        End If

    End Sub

    ' フォーマットを用いて、ordで指定された"/"で区切られた部分を検出する。
    Public Function GetDiv(ByVal lstr As String, ByVal ord As Integer) As String

        ' Returns the ord-th field between slashes, counting from 1. GetDiv("a/bc/d", 2) finds the
        ' second / at position 5 and returns the 2 characters from position 3, bc. Asking past the
        ' last field returns the last field, so ord 5 gives d.
        Dim acc As Integer
        Dim tcc As Integer
        Dim spk As Integer

        tcc = 1
        ' Stops at the end of the string or at the wanted slash.
        Do While Not (acc = Len(lstr) Or spk = ord)
            acc = acc + 1
            If Mid(lstr, acc, 1) = "/" Then
                spk = spk + 1
                If spk = ord Then
                    Return Mid(lstr, tcc, acc - tcc)
                Else
                    tcc = acc + 1
                End If
            End If
        Loop
        Return Mid(lstr, tcc, acc - tcc + 1)

    End Function

    '@を改行に変換
    Public Function SetCP3(ByVal beftx As String) As String

        Dim rettx As String
        Dim flmm As Integer

        ' Each @ becomes CR LF, and other characters are copied unchanged.
        For flmm = 1 To Len(beftx)
            If Mid(beftx, flmm, 1) = "@" Then
                rettx = rettx & vbCrLf
            Else
                rettx = rettx & Mid(beftx, flmm, 1)
            End If
        Next flmm
        Return rettx
    End Function

    '15*15のｲﾒｰｼﾞを取得-
    Public Sub DrawPPicP()
        Dim g As Graphics
        Dim dstrect As Rectangle
        Dim flmm As Integer
        ' Frame n is the 15x15 block at rows n*15 to n*15+14 of ppic; the rectangle names that
        ' source area, and it is drawn at the origin of ppicp(n).
        For flmm = 0 To 7
            g = Graphics.FromImage(ppicp(flmm))
            dstrect = New Rectangle(0, flmm * 15, 15, 15)
            g.DrawImage(ppic, 0, 0, dstrect, GraphicsUnit.Pixel)
            g.Dispose()
            PBCh(flmm).Refresh()
        Next
    End Sub

    '指定幅でデータを復元する
    Public Function DecPic(ByVal encdata As String, ByVal w As Integer, ByVal h As Long) As String

        Dim finalbuf As String
        ' Sized for w*3 letters plus one / per row; 30 by 120 gives 10920 spaces, and RTrim drops
        ' the unused tail.
        finalbuf = Space((w * 3 + 1) * h)

        Dim flmm As Integer
        Dim flmm2 As Integer

        Dim rdstr As String
        Dim rdlen As Integer
        Dim writeindex As Integer = 1
        For flmm = 1 To Len(encdata)
            rdstr = Mid(encdata, flmm, 1)
            ' A / is copied once into the output.
            If rdstr = "/" Then
                '改行コードは書き込みだけいれる
                Mid(finalbuf, writeindex, 1) = "/"
                writeindex += 1

            ElseIf Asc(rdstr) >= 97 And Asc(rdstr) <= 122 Then

                If flmm = Len(encdata) Then '最後だったらそのまま書き込んでおしまい
                    Mid(finalbuf, writeindex, 1) = rdstr
                    writeindex += 1
                Else
                    flmm2 = flmm + 1
                    ' Scans the digits after a letter, and no digits means a single copy. a03b
                    ' yields aaab, because the outer loop writes nothing for the digits
                    ' themselves.
                    Do While Not (Asc(Mid(encdata, flmm2, 1)) < 48 Or Asc(Mid(encdata, flmm2, 1)) > 57)
                        flmm2 = flmm2 + 1
                        If flmm2 > Len(encdata) Then
                            Exit Do
                        End If
                    Loop
                    If flmm2 - flmm - 1 = 0 Then
                        rdlen = 1
                    Else
                        rdlen = CInt(Mid(encdata, flmm + 1, flmm2 - flmm - 1))
                    End If

                    flmm2 = 0
                    Do While flmm2 <> rdlen
                        Mid(finalbuf, writeindex, 1) = rdstr
                        writeindex += 1
                        flmm2 += 1
                    Loop

                End If

            End If
        Next flmm
        Return RTrim(finalbuf)
    End Function


    'ｿｰｽ16進color表記をColor値に変換
    Public Function DecHKEX(ByVal HKEX As String) As Color

        Dim r As Integer
        Dim g As Integer
        Dim b As Integer

        'A-P→0～255
        r = (Asc(Left(HKEX, 1)) - 97) * 16
        g = (Asc(Mid(HKEX, 2, 1)) - 97) * 16
        b = (Asc(Right(HKEX, 1)) - 97) * 16

        If r > 255 Then r = 255
        If g > 255 Then g = 255
        If b > 255 Then b = 255

        Return Color.FromArgb(255, r, g, b)

    End Function


    '現在のﾃﾞｰﾀをppicに描画
    Public Sub DrawWithPData(ByVal pdata As String)

        Dim acc As Integer = 1
        Dim xpos As Integer
        Dim ypos As Integer

        ' Reads three letters per pixel. A / after a pixel moves to column 0 of the next row.
        Do While acc <= pdata.Length
            ppic.SetPixel(xpos, ypos, DecHKEX(Mid(pdata, acc, 3)))
            xpos += 1
            acc += 3
            If acc <= pdata.Length Then
                If Mid(pdata, acc, 1) = "/" Then
                    ypos += 1
                    xpos = 0
                    acc += 1
                End If
            End If
        Loop

    End Sub


    Public Function GetPicData(ByVal gppic As Bitmap, ByVal W As Integer, ByVal H As Integer) As String

        'ImageからDataを取得
        '/で改行なし
        Dim tmpdata As String

        Dim ck As Color
        Dim xpos As Integer
        Dim ypos As Integer

        ' Each row ends with a / and the last one is cut off, so 30 by 120 yields 120 rows of 90
        ' letters with 119 separators.
        For ypos = 0 To H - 1
            For xpos = 0 To W - 1
                ck = gppic.GetPixel(xpos, ypos)
                tmpdata = tmpdata & GetHKRGB(RGB(ck.R, ck.G, ck.B))
            Next xpos
            tmpdata = tmpdata & "/"
        Next ypos

        Return Left(tmpdata, tmpdata.Length - 1)

    End Function

    'データをEnc
    Public Function EncPic(ByVal PData As String) As String

        Dim acc As Long
        Dim sann As Integer

        Dim tmpdata As String = Left(PData, 1)
        Dim retdata As String

        ' tmpdata is the current character and sann counts the extra copies after it. A run is
        ' written as the character plus its total count in two digits, so only runs of 2 or more
        ' carry a count.
        For acc = 2 To Len(PData)
            Dim ckstr As String
            ckstr = Mid(PData, acc, 1)
            If ckstr = tmpdata Then
                sann += 1
                ' A run reaching 99 is flushed as c99. Emptying tmpdata makes the next character
                ' start a fresh run even if it matches.
                If sann = 98 Then
                    retdata += tmpdata & "99"
                    tmpdata = ""
                    sann = 0
                End If
            ElseIf ckstr <> tmpdata Then
                If sann = 0 Then
                    retdata += tmpdata
                Else
                    retdata += tmpdata & Plus0(sann + 1, 2)
                End If
                tmpdata = Mid(PData, acc, 1)
                sann = 0
            End If
        Next acc

        ' Flushes the final run, so aaab ends as a03b.
        If sann > 0 Then
            retdata += tmpdata & Plus0(sann + 1, 2)
        End If
        If sann = 0 Then
            retdata += tmpdata
        End If

        Return retdata

    End Function
    '順序を入れ替えたｶﾗｰｺｰﾄﾞを返す。
    Public Function GetHKRGB(ByVal C As Integer) As String

        Dim rgbb As String
        ' C is an RGB value with red in the low byte, so RGB(255,128,0) comes out as qia.
        rgbb = EncHKEX(CInt(C And 255&))
        rgbb = rgbb & EncHKEX(CInt((C \ 256&) And 255&))
        rgbb = rgbb & EncHKEX(CInt((C \ 65536) And 255&))
        Return rgbb
    End Function

    Public Function EncHKEX(ByVal c As Integer) As String
        Dim ch As Integer
        ' Rounds to the nearest sixteenth: 128 gives 8 and letter i, and 255 gives 15 plus 1 for
        ' remainder 15, letter q. Output letters run from a to q.
        ch = c \ 16
        If c Mod 16 >= 8 Then
            ch = ch + 1
        End If
        Return Chr(ch + 97)
    End Function

    Public Function Plus0(ByVal v As Integer, ByVal keta As Integer) As String
        Dim rets As String
        Dim acc As Integer
        ' Pads the absolute value with zeros to keta characters, a minus sign taking one of them.
        ' Plus0(7, 3) is 007 and Plus0(-5, 3) is -05; longer values stay whole.
        rets = CStr(Math.Abs(v))

        If v < 0 Then
            For acc = 1 To keta - rets.Length - 1
                rets = "0" & rets
            Next
            rets = "-" & rets
        Else
            For acc = 1 To keta - rets.Length
                rets = "0" & rets
            Next
        End If

        Return rets
    End Function

    Public Function Plus0(ByVal v As Double, ByVal keta As Integer) As String
        Dim rets As String
        Dim acc As Integer
        ' Same padding applied to the Double's text, so a decimal point counts as a character: 0.5
        ' with keta 3 stays 0.5.
        rets = CStr(Math.Abs(v))

        If v < 0 Then
            For acc = 1 To keta - rets.Length - 1
                rets = "0" & rets
            Next
            rets = "-" & rets
        Else
            For acc = 1 To keta - rets.Length
                rets = "0" & rets
            Next
        End If

        Return rets
    End Function

    Public Sub ConvBefDvL(ByRef dvl As String)
        Dim acc As Integer
        ' The first matching pair wins, and a key without a match is left as it is.
        For acc = 0 To LIST_MAX
            If dvl = conv(acc, 0) Then
                dvl = conv(acc, 1)
                Exit For
            End If
        Next
    End Sub

    Public Sub SetDirct(ByVal dirct As String, ByVal oldamin As Integer, ByVal oldamax As Integer, ByVal oldaspd As Integer, ByRef angle As String, ByRef amin As String, ByRef amax As String, ByRef aspd As String, ByRef alock As String)

        Dim cang As Integer
        Dim rang As Integer
        Dim w As String

        w = dirct
        ' The old range's width and centre carry over; amin 0 and amax 90 give width 90 and centre
        ' 45.
        rang = oldamax - oldamin
        cang = CInt(oldamin + (rang / 2))

        aspd = CStr(oldaspd) '大かな
        alock = "" '大かな

        '基本に戻す。
        Select Case w
            ' x and y only set the lock axis. -x and -y are rewritten into the -xy and x-y cases
            ' below.
            Case "x"
                alock = "y"
            Case "-x"
                w = "-xy"
                alock = "y"

            Case "y"
                alock = "x"
            Case "-y"
                w = "x-y"
                alock = "x"

        End Select

        ' Mirrored forms reflect the centre and reverse aspd: with centre 45, -xy gives 135 and
        ' x-y gives 315. -x-y rotates the centre by 180, to 225.
        Select Case w
            Case "xy", "x", "y"
            Case "-xy"
                cang = 180 - cang
                aspd = CStr(oldaspd * -1) '大かな
            Case "x-y"
                cang = 360 - cang
                aspd = CStr(oldaspd * -1) '大かな
            Case "-x-y"
                cang = cang + 180
            ' Any other token is read as a fixed angle with zero width, so amin, amax and angle
            ' all equal it.
            Case Else
                cang = CInt(w)
                rang = 0
        End Select

        ' Each bound is the centre plus or minus half the width; -xy on range 0 to 90 gives amin
        ' 90, amax 180 and angle 135.
        amin = CStr(cang - (rang / 2))
        amax = CStr(cang + (rang / 2))
        angle = CStr(cang)

    End Sub

    '引数で指定されたリストボックスのlbi(0/1)に指定されたキーワードが
    '見つかれば、そのインデックスを返す。
    Public Function GetV(ByVal keywd As String, ByVal lbi As Integer) As Integer
        Dim acc As Integer
        ' Compares with field 2, the file key, of list lbi. The first match wins, and -1 means not
        ' found.
        For acc = 0 To LIST_MAX
            If keywd = chml(lbi, acc, 2) Then
                Return acc
            End If
        Next
        Return -1
    End Function

    Public Sub SetGUse(ByVal gidx As Integer)
        'use.(ﾁｪｯｸ)

        Select Case guse(gidx)
            ' Only the combo entry for gidx changes, while the BtGun caption follows whichever
            ' turret was updated last.
            Case False
                CommForm1.ComboBox1.Items(gidx) = "砲塔[" & gidx.ToString & "] - 無効"
                CommForm1.BtGun.Text = "この砲塔を有効にする(&U)"
            Case True
                CommForm1.ComboBox1.Items(gidx) = "砲塔[" & gidx.ToString & "] - 有効"
                CommForm1.BtGun.Text = "この砲塔を無効にする(&U)"
        End Select

    End Sub

    Public Function LoadColor(ByVal lstr As String) As String


        ' The &h form is read as BBGGRR and the # form as RRGGBB, and both return the RGB value as
        ' decimal text. #FF8000 and &h0080FF both give 33023; any other text is returned
        ' unchanged.
        If LCase(Left(lstr, 2)) = "&h" Then
            'ｶﾗｰ
            Return CStr(RGB( _
            CInt("&h" & Mid(lstr, 7, 2)), _
            CInt("&h" & Mid(lstr, 5, 2)), _
            CInt("&h" & Mid(lstr, 3, 2))))

        ElseIf Left(lstr, 1) = "#" Then
            'ｶﾗｰ
            Return CStr(RGB( _
            CInt("&h" & Mid(lstr, 2, 2)), _
            CInt("&h" & Mid(lstr, 4, 2)), _
            CInt("&h" & Mid(lstr, 6, 2))))

        Else
            Return lstr
        End If

    End Function

End Module
