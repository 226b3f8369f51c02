' Windows Forms window that turns drawings and move lists into numbered CNC programs, using
' settings typed into its text boxes. DXF2NCC2 writes the LINE, ARC, CIRCLE and POLYLINE entities
' of a DXF file as a plain .ncc list of G00/G01/G02/G03 moves, grouped under "Layer_" headers.
' NCC2NCD rereads that list once per depth pass to produce a .ncd program with line numbers,
' feeds, spindle commands and Z moves. The dnc handler numbers an existing move list and fills in
' the G code missing from continuation lines. Every reader uses legacy file channel 1, so only one
' input can be open at a time, and each converter shows its output file in TextBox1.
Imports System.IO
Public Class Form1

    ''' <summary>
    ''' Asks for an existing .ncc file and passes it to NCC2NCD; a cancelled dialog does nothing.
    ''' </summary>
    Private Sub btnNCC2NCD_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNCC2NCD.Click
        With OpenFileDialog1
            .Title = "ファイルの選択"
            .CheckFileExists = True
            .RestoreDirectory = True
            .Filter = "NC Converter files (*.ncc)|*.ncc|All files (*.*)|*.*" ' ファイルフィルタの設定
        End With
        Dim dlgrslt As System.Windows.Forms.DialogResult
        dlgrslt = OpenFileDialog1.ShowDialog()
        If dlgrslt = Windows.Forms.DialogResult.OK Then
            Dim flname As String
            flname = OpenFileDialog1.FileName
            NCC2NCD(flname)
        End If
    End Sub


    'NCC -> NCD
    Sub NCC2NCD(ByVal flname As String)
        ' delta2 is the depth of one pass and deltaZ is the total cutting depth.
        Dim delta2, deltaZ As Double
        Dim f1, f2, f3, Fz1, Fz2 As String
        Dim cmdLineHead As String
        Dim cmdStart As String
        Dim cmdStop As String
        Dim cmdHeader As String

        ' Rapid move to the clearance height Zav at the Z feed. It is written at the start, before
        ' every fresh G00 approach and at the end, so it also serves as the lift command.
        cmdHeader = "G00 Z" & fmt(Val(txtZav.Text)) & " F" & fmt(Val(txtZmove.Text)) '先頭部分の高速移動部分
        ' Feed suffixes appended to moves: f1 for G00 positioning, f2 for G01 cuts, f3 for G02/G03
        ' arcs.
        f1 = " F" & fmt(Val(txtXYmove.Text))
        f2 = " F" & fmt(Val(txtXYmill.Text))
        f3 = " F" & fmt(Val(txtXYmillR.Text))
        cmdStart = "M03S3000"
        cmdStop = "M05"
        ' Rapid return to X0 Y0, written both after the header and at the very end.
        cmdLineHead = "G00 X0.000 Y0.000" & f1
        ' Input checks: the clearance height must be numeric and not negative, it must be at least
        ' the start depth, and the start depth must not exceed the end depth. On failure a message
        ' is shown and no file is created.
        If Not IsNumeric(txtZav.Text) OrElse txtZav.Text < 0 Then
            MsgBox("浮上高さが不足です")
            Exit Sub
        End If
        If Val(txtZav.Text) < Val(txtZfm.Text) Then
            MsgBox("加工開始深さが不適です")
            Exit Sub
        End If
        If Val(txtZfm.Text) > Val(txtZto.Text) Then
            MsgBox("加工終了深さが不適です")
            Exit Sub
        End If
        Dim Zstep As Double
        ' Zstep is the fraction of one unit the first pass plunges below the start depth: half a
        ' unit when chkhalf is ticked, otherwise a full unit.
        If chkhalf.Checked = True Then
            Zstep = 0.5 'half
        Else
            Zstep = 1 'non half
        End If
        deltaZ = Val(txtZto.Text) - Val(txtZfm.Text)
        delta2 = Val(txtUnit.Text)
        ' Pass count: subtract the first pass's Zstep*unit, round the remainder up to whole units
        ' (the +0.999), then add one for the first pass. Example: start 0, end 3, unit 1, half
        ' ticked gives Int(2.5 + 0.999) = 3 and maxstep = 4; unticked gives Int(2 + 0.999) = 2 and
        ' maxstep = 3.
        Dim maxstep As Short = 1 + Int((deltaZ - delta2 * Zstep) / delta2 + 0.999) 'Zstep*unit分を減じて１を加える
        Dim ncd_name As String
        ' The output file sits beside the input with the same name and a .ncd extension, replacing
        ' any existing file.
        ncd_name = System.IO.Path.ChangeExtension(flname, ".ncd")
        Dim sw As New StreamWriter(ncd_name)   'ファイル書込み用ストリーム
        Try
            ' i is the running line number. idxno increments it through ByRef, so every WriteLine
            ' call gets the next N number.
            Dim i As Integer = 0
            Dim cstep As Short          '現在のステップ数
            Dim z, barz As Double       '今回深さと前回深さ

            sw.WriteLine(idxno(i) & "(  start-----)")
            sw.WriteLine(idxno(i) & cmdHeader)
            sw.WriteLine(idxno(i) & cmdLineHead)
            sw.WriteLine(idxno(i) & cmdStart)
            Dim delt As Double = 0.0001    '丸め誤差に対するマージン
            Dim pointLoad As Boolean       'Zstart
            Dim barx, bary As Double
            ' Each pass k rereads the whole input file and emits only the layers whose number is k
            ' or higher. Deeper passes therefore skip low-numbered layers.
            For k = 1 To maxstep
                cstep = 0   'Layer No
                pointLoad = True
                sw.WriteLine(idxno(i) & "(  pass No." & Str(k) & ")")
                ' Depth pair per pass: z is where the bit is placed and barz is where it cuts,
                ' clamped to -Zto. With start 0, end 3, unit 1 and half ticked: pass 1 z=0
                ' barz=-0.5; pass 2 z=-0.5 barz=-1.5; pass 3 z=-1.5 barz=-2.5; pass 4 z=-2.5
                ' barz=-3.5, clamped to -3.
                If k = 1 Then
                    '１段目では終点deep（txtZfm.Text)まで加工
                    z = Val(txtZfm.Text)
                    barz = z - Zstep * delta2
                    If barz < -Val(txtZto.Text) Then barz = -Val(txtZto.Text) '最終段はZtoで制限
                Else
                    '２段目からは行き過ぎ＝Zstep*unit
                    z = Val(txtZfm.Text) - Zstep * delta2 - (k - 2) * delta2
                    barz = z - delta2
                    If barz < -Val(txtZto.Text) Then barz = -Val(txtZto.Text) '最終段はZtoで制限
                End If

                ' Fz1 lowers to the pass start depth at the Z move feed. Fz2 then feeds down to
                ' the cutting depth at the Z milling feed.
                Fz1 = "G01 Z" & fmt(z) & " F" & fmt(Val(txtZmove.Text))
                Fz2 = "G01 Z" & fmt(barz) & " F" & fmt(Val(txtZmill.Text))

                '------------------
                FileOpen(1, flname, OpenMode.Input)
                Dim t As String = ""
                ' The inner loop consumes layer header lines until a G line is reached, leaving
                ' that line in t. cstep keeps the layer number of the last header for the G lines
                ' that follow.
                While Not EOF(1)
                    While Not EOF(1)
                        t = LineInput(1)
                        If t.Substring(0, 1) = "G" Then Exit While
                        ' Header lines are "Layer_" plus a name. Skipping those six characters
                        ' lets Val read a numeric name, while a non-numeric name gives 0 and is
                        ' never emitted. A qualifying header is copied into the output as a
                        ' parenthesised comment.
                        cstep = Val(t.Substring(6))   'LayerNo
                        If cstep >= k Then sw.WriteLine(idxno(i) & "(" & t & ")")
                    End While
                    ' If the file ends on a header line, t still holds that header; its first
                    ' three characters match no case below, so nothing more is written.
                    If cstep >= k Then  'Goutを含めた上で、該当Layer以下ならば除外
                        ' Spaces are inserted before the axis letters so the output reads "G01 X..
                        ' Y..". InStr is 1-based, so Substring(InStr(...)) starts just after the
                        ' letter, and Val reads the number there, stopping at the next letter.
                        t = t.Replace("X", " X")
                        t = t.Replace("Y", " Y")
                        t = t.Replace("I", " I")
                        t = t.Replace("J", " J")
                        Select Case t.Substring(0, 3)
                            Case "G00"
                                Dim x As Double = Val(t.Substring(InStr(t, "X")))
                                Dim y As Double = Val(t.Substring(InStr(t, "Y")))
                                ' A G00 is written only when it does not continue from the
                                ' previous endpoint: the squared offset on either axis exceeds
                                ' 0.0001 (about 0.01 units), or it is the first move of the pass.
                                ' A contiguous G00 is dropped, so the bit stays down and the path
                                ' continues. Otherwise the output lifts, rapids, lowers to z and
                                ' plunges to barz.
                                If (x - barx) ^ 2 > delt Or (y - bary) ^ 2 > delt Or pointLoad Then
                                    sw.WriteLine(idxno(i) & cmdHeader)  '持ち上げて
                                    sw.WriteLine(idxno(i) & t & f1)     'G00
                                    sw.WriteLine(idxno(i) & Fz1)        'New depth
                                    sw.WriteLine(idxno(i) & Fz2)        'start bit deeper
                                    pointLoad = False
                                End If
                                ' Every move records its end point, which the next G00 is compared
                                ' with.
                                barx = Val(t.Substring(InStr(t, "X")))
                                bary = Val(t.Substring(InStr(t, "Y")))
                            Case "G01"
                                sw.WriteLine(idxno(i) & t & f2)
                                barx = Val(t.Substring(InStr(t, "X")))
                                bary = Val(t.Substring(InStr(t, "Y")))
                            Case "G02", "G03"
                                sw.WriteLine(idxno(i) & t & f3)
                                barx = Val(t.Substring(InStr(t, "X")))
                                bary = Val(t.Substring(InStr(t, "Y")))
                        End Select
                    End If
                End While
                FileClose(1)
            Next k

            ' After the last pass: lift to clearance, stop the spindle, return to X0 Y0.
            sw.WriteLine(idxno(i) & cmdHeader) '持ち上げて
            sw.WriteLine(idxno(i) & cmdStop)
            sw.WriteLine(idxno(i) & cmdLineHead)
        Finally
            ' The writer must be closed before reading back, so buffered output reaches the file.
            ' Channel 1 is closed here too, so a pass that fails leaves it free for the next run.
            FileClose(1)
            sw.Close()
        End Try

        ' The finished program is read back from disk for display.
        TextBox1.Text = My.Computer.FileSystem.ReadAllText(ncd_name)
    End Sub

    ''' <summary>
    ''' Formats a number with three decimals, e.g. 1.5 gives "1.500" and -0.5 gives "-0.500".
    ''' </summary>
    Function fmt(ByVal a As Double) As String
        fmt = Trim(Format(a, "#0.000"))
    End Function

    ''' <summary>
    ''' Increments the caller's counter and returns a block number padded to at least four digits
    ''' plus a space, e.g. 1 gives "N0001 ".
    ''' </summary>
    Function idxno(ByRef idx As Integer) As String
        idx += 1
        idxno = "N" & Trim(Format(idx, "000#")) & " "
    End Function

    ''' <summary>
    ''' Numbers an existing .dnc move list line by line into a .ncd file beside it, adding no
    ''' depths, feeds or spindle commands.
    ''' </summary>
    Private Sub btnWT3NC_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWT3NC.Click
        With OpenFileDialog1
            .Title = "ファイルの選択"
            .CheckFileExists = True
            .RestoreDirectory = True
            .Filter = "WTN3 files (*.dnc)|*.dnc|All files (*.*)|*.*" ' ファイルフィルタの設定
        End With
        Dim dlgrslt As System.Windows.Forms.DialogResult
        dlgrslt = OpenFileDialog1.ShowDialog()
        If dlgrslt = Windows.Forms.DialogResult.OK Then
            Dim flname, ncd_name As String
            flname = OpenFileDialog1.FileName
            ncd_name = System.IO.Path.ChangeExtension(flname, ".ncd")
            Dim sw As New StreamWriter(ncd_name) : Dim i As Integer = 0
            sw.WriteLine(idxno(i) & "(  start-----)")

            FileOpen(1, flname, OpenMode.Input)
            Try
                Dim t As String
                ' barG holds the last G code seen and starts as G00. A line without a leading G or
                ' M, such as "X10Y5" after "G01X0Y0", is prefixed to become "G01X10Y5". Lines
                ' starting with M pass through unchanged.
                Dim barG As String = "G00"
                While Not EOF(1)
                    t = LineInput(1)
                    Select Case t.Substring(0, 1)
                        Case "G"
                            barG = t.Substring(0, 3)
                        Case "M"
                        Case Else
                            t = barG & t
                    End Select
                    t = t.Replace("F", " F")
                    t = t.Replace("X", " X")
                    t = t.Replace("Y", " Y")
                    t = t.Replace("Z", " Z")
                    t = t.Replace("I", " I")
                    t = t.Replace("J", " J")
                    sw.WriteLine(idxno(i) & t)
                End While
            Finally
                FileClose(1)
                sw.Close()
            End Try
            TextBox1.Text = My.Computer.FileSystem.ReadAllText(ncd_name)
        End If

    End Sub

    ''' <summary>
    ''' Chains the two converters: DXF to .ncc, then .ncc to .ncd. The empty string returned on a
    ''' cancelled dialog skips the second step.
    ''' </summary>
    Private Sub btnDXF2NCC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDXF2NCC.Click
        Dim nccf As String
        nccf = DXF2NCC2() 'DXF -> NCC
        If nccf <> "" Then NCC2NCD(nccf)
    End Sub


    'DXF -> NCC
    Function DXF2NCC2() As String
        ' lnn holds a DXF group code line and val1 the value line after it; DXF stores every item
        ' as such a pair.
        Dim lnn As String
        Dim val1 As String
        Dim fl, fg As String   'layer名、入力DxfFileName
        Dim idx As Long
        Dim arcAngl, arcAngl2, arcRadius As Double
        Dim arcX, arcY, arcZ As Double
        Dim endX, endY, endZ As Double
        Dim bulge As Double
        Dim barX, barY, barDeg As Double
        Dim StartX, StartY As Double

        Dim layercnt As Short
        ' Layer names from Dxf_ReadLayer are read from index 1 up to the returned count to fill
        ' lstlayer.
        Dim layers(10) As String

        Dim closeflg As Boolean

        With OpenFileDialog1
            .Title = "ファイルの選択"
            .CheckFileExists = True
            .RestoreDirectory = True
            .Filter = "DXF files (*.dxf)|*.dxf|All files (*.*)|*.*" ' ファイルフィルタの設定
        End With
        Dim dlgrslt As System.Windows.Forms.DialogResult
        dlgrslt = OpenFileDialog1.ShowDialog() 'ダイアログボックスを表示する 

        Dim ncc_name As String = ""
        If dlgrslt = Windows.Forms.DialogResult.OK Then  'OKボタンがクリックされたとき 
            fg = OpenFileDialog1.FileName
            ncc_name = System.IO.Path.ChangeExtension(fg, ".ncc")
            ' The intermediate .ncc is written beside the drawing. Its path is returned at the
            ' end, or an empty string if the dialog was cancelled.
            Dim sw As New StreamWriter(ncc_name)   'ファイル書込み用ストリーム

            layercnt = DXFout.Dxf_ReadLayer(fg, layers)
            lstlayer.Items.Clear()
            For idx = 1 To layercnt
                lstlayer.Items.Add(layers(idx))
            Next idx

            fl = ""
            Dim lay As String = ""
            FileOpen(1, fg, OpenMode.Input)
            ' Parsing starts only if DxfFind4 reports the ENTITIES section; the loop below keeps
            ' reading channel 1 from where that call leaves it. Entity types not listed in the
            ' Select are skipped pair by pair.
            If DXFout.DxfFind4("SECTION", "ENTITIES") Then
                While Not EOF(1)
                    lnn = LineInput(1)
                    val1 = LineInput(1)
                    If Trim(lnn) = "0" Then
                        val1 = Trim(val1)
                        Select Case val1
                            Case "LINE"    'LINE 
                                ' LINE pairs are collected until group 31 (end Z), which ends the
                                ' entity. 10/20 are the start point and 11/21 the end point.
                                While Not EOF(1)
                                    lnn = LineInput(1)
                                    val1 = LineInput(1)
                                    Select Case Trim(lnn)
                                        Case "6"    'linetype
                                        Case "8"    'layer
                                            lay = Trim(val1)
                                        Case "10"
                                            arcX = Val(val1)
                                        Case "20"
                                            arcY = Val(val1)
                                        Case "30"
                                            arcZ = Val(val1)
                                        Case "11"
                                            endX = Val(val1)
                                        Case "21"
                                            endY = Val(val1)
                                        Case "31"
                                            endZ = Val(val1)
                                            Exit While
                                    End Select
                                End While
                                ' A "Layer_" header is written only when the layer changes from
                                ' the previous entity, so consecutive entities on one layer share
                                ' one header.
                                If lay <> fl Then
                                    fl = lay
                                    sw.WriteLine("Layer_" & fl)
                                End If
                                ' A LINE becomes a rapid to its start and a straight cut to its
                                ' end, with five decimals.
                                sw.WriteLine("G00" & "X" & Format(arcX, "####0.00000") & "Y" & Format(arcY, "####0.00000"))
                                sw.WriteLine("G01" & "X" & Format(endX, "####0.00000") & "Y" & Format(endY, "####0.00000"))

                            Case "ARC"    'ARC 
                                ' ARC pairs are read until group 51 (end angle): centre 10/20,
                                ' radius 40, start angle 50.
                                While Not EOF(1)
                                    lnn = LineInput(1)
                                    val1 = LineInput(1)
                                    Select Case Trim(lnn)
                                        Case "8"    'layer
                                            lay = Trim(val1)
                                        Case "10"   'arcX 
                                            arcX = Val(val1)
                                        Case "20"   'arcY 
                                            arcY = Val(val1)
                                        Case "30"   'arcZ
                                            arcZ = Val(val1)
                                        Case "40"   'arcRadius 
                                            arcRadius = Val(val1)
                                        Case "50"   'arcAngl 
                                            arcAngl = Val(val1)
                                        Case "51"   'arcAngl2 
                                            arcAngl2 = Val(val1)
                                            Exit While
                                    End Select
                                End While
                                If lay <> fl Then
                                    fl = lay
                                    sw.WriteLine("Layer_" & fl)
                                End If
                                ' Start and end points are taken relative to the centre from the
                                ' two angles in degrees, and the arc is cut counter-clockwise
                                ' (G03). I/J is the offset from start point to centre. Example:
                                ' centre (10,0), radius 5, 0° to 90° gives G00 X15 Y0 then G03 X10
                                ' Y5 I-5 J0.
                                Dim x1 As Double = arcRadius * Math.Cos(DXFout.Deg2Rad(arcAngl))
                                Dim y1 As Double = arcRadius * Math.Sin(DXFout.Deg2Rad(arcAngl))
                                Dim x2 As Double = arcRadius * Math.Cos(DXFout.Deg2Rad(arcAngl2))
                                Dim y2 As Double = arcRadius * Math.Sin(DXFout.Deg2Rad(arcAngl2))
                                sw.WriteLine("G00" & "X" & Format(arcX + x1, "####0.00000") & "Y" & Format(arcY + y1, "####0.00000"))
                                sw.WriteLine("G03" & "X" & Format(arcX + x2, "####0.00000") & "Y" & Format(arcY + y2, "####0.00000") & "I" & Format(-x1, "####0.00000") & "J" & Format(-y1, "####0.00000"))

                            Case "CIRCLE"  'CIRCLE 
                                ' CIRCLE pairs are read until group 40 (radius).
                                While Not EOF(1)
                                    lnn = LineInput(1)
                                    val1 = LineInput(1)
                                    Select Case Trim(lnn)
                                        Case "8"    'layer
                                            lay = Trim(val1)
                                        Case "10"   'CircX 
                                            arcX = Val(val1)
                                        Case "20"   'CircY 
                                            arcY = Val(val1)
                                        Case "30"   'CircZ
                                            arcZ = Val(val1)
                                        Case "40"   'CircRadius 
                                            arcRadius = Val(val1)
                                            Exit While
                                    End Select
                                End While
                                If lay <> fl Then
                                    fl = lay
                                    sw.WriteLine("Layer_" & fl)
                                End If
                                ' A full circle starts and ends at centre + radius on X and is cut
                                ' clockwise with I = -radius, J = 0.
                                sw.WriteLine("G00" & "X" & Format(arcX + arcRadius, "####0.00000") & "Y" & Format(arcY, "####0.00000"))
                                sw.WriteLine("G02" & "X" & Format(arcX + arcRadius, "####0.00000") & "Y" & Format(arcY, "####0.00000") & "I" & Format(-arcRadius, "####0.00000") & "J0.0000")

                            Case "POLYLINE"  'POLYLINE 
                                ' Bit 1 of group 70 in the header sets closeflg, which later adds
                                ' a segment back to the first vertex.
                                closeflg = False
                                ' Header pairs are skipped up to the first VERTEX marker.
                                While Not EOF(1)
                                    lnn = LineInput(1)
                                    val1 = LineInput(1)
                                    Select Case Trim(lnn)
                                        Case "70"
                                            closeflg = (Val(val1) And 1) = 1
                                        Case "0"
                                            If Trim(val1) = "VERTEX" Then Exit While
                                    End Select
                                End While

                                Dim seqend As Boolean = False
                                Dim firsttime As Boolean = True
                                ' Each pass of this loop reads one vertex's pairs up to the next
                                ' VERTEX or SEQEND. bulge is reset first, so a vertex without
                                ' group 42 counts as straight.
                                While Not EOF(1)
                                    bulge = 0.0
                                    While Not EOF(1)
                                        lnn = LineInput(1)
                                        val1 = LineInput(1)
                                        Select Case Trim(lnn)
                                            Case "6"    'linetype
                                            Case "8"    'layer
                                                lay = Trim(val1)
                                            Case "10"   'arcX 
                                                arcX = Val(val1)
                                            Case "20"   'arcY 
                                                arcY = Val(val1)
                                            Case "30"   'arcZ
                                                arcZ = Val(val1)
                                            Case "42"   'bulge
                                                bulge = Val(val1)
                                            Case "0"
                                                If Trim(val1) = "VERTEX" Then
                                                    Exit While
                                                ElseIf Trim(val1) = "SEQEND" Then
                                                    seqend = True
                                                    Exit While
                                                End If
                                        End Select
                                    End While
                                    If lay <> fl Then
                                        fl = lay
                                        sw.WriteLine("Layer_" & fl)
                                    End If
                                    ' The first vertex is only a rapid start point, saved for
                                    ' closing. Each later segment uses the previous vertex's bulge
                                    ' (barDeg): zero gives G01, positive gives G03, negative gives
                                    ' G02, with I/J from DXFout.GetGcodeIJ.
                                    If firsttime Then
                                        StartX = arcX
                                        StartY = arcY
                                        firsttime = False
                                        sw.WriteLine("G00" & "X" & Format(arcX, "####0.00000") & "Y" & Format(arcY, "####0.00000"))
                                    Else
                                        If barDeg = 0 Then
                                            sw.WriteLine("G01" & "X" & Format(arcX, "####0.00000") & "Y" & Format(arcY, "####0.00000"))
                                        ElseIf barDeg > 0 Then
                                            sw.WriteLine("G03" & "X" & Format(arcX, "####0.00000") & "Y" & Format(arcY, "####0.00000") & DXFout.GetGcodeIJ(barX, barY, arcX, arcY, barDeg))
                                        Else
                                            sw.WriteLine("G02" & "X" & Format(arcX, "####0.00000") & "Y" & Format(arcY, "####0.00000") & DXFout.GetGcodeIJ(barX, barY, arcX, arcY, barDeg))
                                        End If
                                    End If
                                    barX = arcX
                                    barY = arcY
                                    barDeg = bulge
                                    If seqend = True Then Exit While
                                End While
                                ' The closing segment goes from the last vertex back to the first,
                                ' using the last vertex's bulge.
                                If closeflg = True Then
                                    If bulge = 0 Then
                                        sw.WriteLine("G01" & "X" & Format(StartX, "####0.00000") & "Y" & Format(StartY, "####0.00000"))
                                    ElseIf bulge > 0 Then
                                        sw.WriteLine("G03" & "X" & Format(StartX, "####0.00000") & "Y" & Format(StartY, "####0.00000") & DXFout.GetGcodeIJ(arcX, arcY, StartX, StartY, bulge))
                                    Else
                                        sw.WriteLine("G02" & "X" & Format(StartX, "####0.00000") & "Y" & Format(StartY, "####0.00000") & DXFout.GetGcodeIJ(arcX, arcY, StartX, StartY, bulge))
                                    End If
                                End If
                        End Select
                    End If
                End While
            End If
            FileClose(1)
            sw.Close()
            TextBox1.Text = My.Computer.FileSystem.ReadAllText(ncc_name)
        End If
        DXF2NCC2 = ncc_name
    End Function

    ''' <summary>
    ''' Application settings are saved when the window closes.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Help text: R12 DXF with LINE, ARC, CIRCLE and POLYLINE. The layer name is a number and a
    ''' layer is cut on passes 1 up to that number, so 0 is never cut and a large number reaches
    ''' full depth. It also gives sample feeds and depths for wood and aluminium.
    ''' </summary>
    Private Sub btnHint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHint.Click
        Dim message As String = "【DXFのバージョンと変換対象エンティティ】" & vbCrLf & _
            "   R12形式のDXFファイルの LINE, ARC, CIRCLE、POLYLINE(LINE+ARC)を変換対象とする。" & vbCrLf & _
            "【DXF-NCD処理】　　　　" & vbCrLf & _
            "   切込ステップ数を付加した数値レイヤ名のデータをＮＣコードに展開する。ex)4" & vbCrLf & _
            "   STEP1では、1以上のレイヤが、STEP2では2以上のレイヤが、STEP3では3以上のレイヤが加工対象。" & vbCrLf & _
            "   ステップ数が０あるいは指定切込回数を超えるレイヤ名のデータは展開されない。" & vbCrLf & _
            "   通常の分割切削ではレイヤを例えば99とか十分に大きな数値にしておけば切込み最大深さまでＯＫ。" & vbCrLf & _
            "【NCC-NCD処理】　　　　" & vbCrLf & _
            "   レイヤ名称と条件設定パネルの情報に基づいて、Ｇコード位置移動データに、開始設定、終了設定、切込深さ、ステップ数などを追加する。" & vbCrLf & _
            "【生成ファイル】" & vbCrLf & _
            "   中間出力としてNCCファイル, 最終出力としてNCDファイルが作成される。" & vbCrLf & _
            "   NCCファイルとは, DXFファイル内容を単純にGコードで位置を表したもので加工情報は付属しない。" & vbCrLf & _
            "【設定目安】" & vbCrLf & _
            "   切込速度：　木材＝Z F60, XY F150 深さ1～2mm、アルミ＝Z F40, XY F100 深さ0.2mm"
        MsgBox(message, MsgBoxStyle.OkOnly, Title:="DXF-NCD Converter")
    End Sub


    '-----------//test
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Test button calling DXFout.WoodGear with fixed arguments 6.0 and 10.
        DXFout.WoodGear(6.0, 10)
    End Sub


End Class
