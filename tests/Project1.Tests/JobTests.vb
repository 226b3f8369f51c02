Imports System.IO
Imports Xunit

''' <summary>One test for each job of the converter window, each through the button a user presses.</summary>
Public Class JobTests

    ''' <summary>
    ''' Layer table naming the two layers "1" and "2". Folder turns each "|" into a line break, so
    ''' every group code and its value get a line of their own, as DXF needs. The DXF job test puts
    ''' this table in front of its entities.
    ''' </summary>
    Const Layers As String = "  0|SECTION|  2|TABLES|  0|TABLE|  2|LAYER| 70|2|" &
        "  0|LAYER|  2|1| 70|0| 62|7|  6|CONTINUOUS|  0|LAYER|  2|2| 70|0| 62|3|  6|CONTINUOUS|  0|ENDTAB|  0|ENDSEC|"

    <Fact>
    Sub TheWindowShowsTheSavedSettingsAndKeepsATypedValue()
        ' The value is saved before the window is first shown. The first Show can therefore only
        ' display "7" if the form loads it from My.Settings.
        Project1.My.Settings.txtZav = "7"
        Project1.My.Settings.Save()
        Dim f = Project1.My.MyProject.Forms.frmMain
        f.Show()
        Assert.Equal("DXF-NCDコンバータ", f.Text)
        Assert.Equal("7", f.txtZav.Text)
        f.txtZav.Text = "9"
        f.Close()
        ' Reload throws away any value that was never saved. The second window can then show "9"
        ' only if closing the first one stored the typed text.
        Project1.My.Settings.Reload()
        ' Once the default form instance is closed, reading My.MyProject.Forms.frmMain again
        ' creates a new window.
        f = Project1.My.MyProject.Forms.frmMain
        f.Show()
        Assert.Equal("9", f.txtZav.Text)
        f.Close()
    End Sub

    <Fact>
    Sub NccToNcdWritesTheProgramBesideTheNcc()
        ' One layer with a rapid to the origin and a cut to X10. With Open's depths (clearance 3,
        ' start 0, end 1, unit 1) this gives exactly one pass.
        Dim d = Folder("a.ncc", "Layer_1|G00X0.00000Y0.00000|G01X10.00000Y0.00000")
        Dim f = Open()
        ' The path answers the open dialog. An empty list means no message box appeared.
        Assert.Empty(Click(f.btnNCC2NCD, Path.Combine(d, "a.ncc")))
        Assert.Equal(File.ReadAllText(Path.Combine(d, "a.ncd")), f.TextBox1.Text)
        f.Close()
        ' The header moves at the txtZmove (200) and txtXYmove (150) feeds. The pass plunges at
        ' txtZmill (60) and cuts at txtXYmill (140). Pass coordinates keep the NCC's five
        ' decimals, while header coordinates use three.
        Assert.Equal({"N0001 (  start-----)", "N0002 G00 Z3.000 F200.000", "N0003 G00 X0.000 Y0.000 F150.000",
                      "N0004 M03S3000", "N0005 (  pass No. 1)", "N0006 (Layer_1)", "N0007 G00 Z3.000 F200.000",
                      "N0008 G00 X0.00000 Y0.00000 F150.000", "N0009 G01 Z0.000 F200.000", "N0010 G01 Z-1.000 F60.000",
                      "N0011 G01 X10.00000 Y0.00000 F140.000", "N0012 G00 Z3.000 F200.000", "N0013 M05",
                      "N0014 G00 X0.000 Y0.000 F150.000"}, File.ReadAllLines(Path.Combine(d, "a.ncd")))
    End Sub

    ''' <summary>
    ''' Rejected cases are a negative or empty clearance height, a start depth of 4 above the
    ''' clearance of 3, and an end depth of 1 above the start of 2. Each one shows a single message.
    ''' </summary>
    <Theory>
    <InlineData("-1", "0", "1", "浮上高さが不足です")>
    <InlineData("", "0", "1", "浮上高さが不足です")>
    <InlineData("3", "4", "5", "加工開始深さが不適です")>
    <InlineData("3", "2", "1", "加工終了深さが不適です")>
    Sub NccToNcdStopsOnABadDepthAndWritesNothing(zav As String, zfm As String, zto As String, message As String)
        Dim d = Folder("a.ncc", "Layer_1|G00X0Y0|G01X1Y0")
        Dim f = Open()
        f.txtZav.Text = zav
        f.txtZfm.Text = zfm
        f.txtZto.Text = zto
        Assert.Equal({message}, Click(f.btnNCC2NCD, Path.Combine(d, "a.ncc")))
        f.Close()
        Assert.False(File.Exists(Path.Combine(d, "a.ncd")))
    End Sub

    <Fact>
    Sub Wt3ncToNcdNumbersTheBlocksAndRepeatsTheLastGCode()
        ' "X10Y5" comes after M03 and becomes G00, because M03 does not reset the last G code.
        ' "X3Y4" inherits G01. A space is put before each address letter.
        Dim d = Folder("a.dnc", "G00X0Y0|M03|X10Y5|G01X1Y2Z-1F100|X3Y4|G02X5Y5I1J0")
        Dim f = Open()
        Assert.Empty(Click(f.btnWT3NC, Path.Combine(d, "a.dnc")))
        Assert.Equal(File.ReadAllText(Path.Combine(d, "a.ncd")), f.TextBox1.Text)
        f.Close()
        Assert.Equal({"N0001 (  start-----)", "N0002 G00 X0 Y0", "N0003 M03", "N0004 G00 X10 Y5",
                      "N0005 G01 X1 Y2 Z-1 F100", "N0006 G01 X3 Y4", "N0007 G02 X5 Y5 I1 J0"},
                     File.ReadAllLines(Path.Combine(d, "a.ncd")))
    End Sub

    <Fact>
    Sub DxfToNcdListsTheLayersAndWritesTheNccAndTheNcd()
        Dim d = Folder("a.dxf", Layers & "  0|SECTION|  2|ENTITIES|" &
            "  0|LINE|  8|1| 10|0.0| 20|0.0| 30|0.0| 11|10.0| 21|0.0| 31|0.0|" &
            "  0|ARC|  8|1| 10|10.0| 20|10.0| 30|0.0| 40|5.0| 50|30.0| 51|120.0|" &
            "  0|CIRCLE|  8|2| 10|20.0| 20|20.0| 30|0.0| 40|3.0|" &
            "  0|POLYLINE|  8|2| 66|1| 10|0.0| 20|0.0| 30|0.0|" &
            "  0|VERTEX|  8|2| 10|30.0| 20|0.0| 30|0.0|" &
            "  0|VERTEX|  8|2| 10|40.0| 20|0.0| 30|0.0| 42|0.414213562|" &
            "  0|VERTEX|  8|2| 10|50.0| 20|10.0| 30|0.0| 42|-0.414213562|" &
            "  0|VERTEX|  8|2| 10|60.0| 20|0.0| 30|0.0|" &
            "  0|SEQEND|  8|2|  0|ENDSEC|  0|EOF")
        Dim f = Open()
        ' The file name is preset, but the dialog is cancelled. No message appears, and only a.dxf
        ' stays in the folder.
        f.OpenFileDialog1.FileName = Path.Combine(d, "a.dxf")
        Assert.Empty(Click(f.btnDXF2NCC))
        Assert.Equal({"a.dxf"}, Directory.GetFiles(d).Select(Function(p) Path.GetFileName(p)))
        ' The layers listed come from the TABLES section. This run writes both a.ncc and a.ncd.
        Assert.Empty(Click(f.btnDXF2NCC, Path.Combine(d, "a.dxf")))
        Assert.Equal({"1", "2"}, f.lstlayer.Items.Cast(Of String)())
        Assert.Equal(File.ReadAllText(Path.Combine(d, "a.ncd")), f.TextBox1.Text)
        f.Close()
        ' The POLYLINE header's own point (0,0) is not output. The shape starts with the rapid to
        ' the first VERTEX at (30, 0).
        Assert.Equal({"Layer_1", "G00X0.00000Y0.00000", "G01X10.00000Y0.00000",
                      "G00X14.33013Y12.50000", "G03X7.50000Y14.33013I-4.33013J-2.50000",
                      "Layer_2", "G00X23.00000Y20.00000", "G02X23.00000Y20.00000I-3.00000J0.0000",
                      "G00X30.00000Y0.00000", "G01X40.00000Y0.00000",
                      "G03X50.00000Y10.00000I0.000000J10.000000", "G02X60.00000Y0.00000I0.000000J-10.000000"},
                     File.ReadAllLines(Path.Combine(d, "a.ncc")))
    End Sub

    <Fact>
    Sub HintShowsTheHelpMessage()
        Dim f = Open()
        ' Hint shows exactly one message box. Its text opens with a heading and names the R12
        ' entities that get converted.
        Dim said = Click(f.btnHint)
        f.Close()
        Assert.Single(said)
        Assert.StartsWith("【DXFのバージョンと変換対象エンティティ】", said(0))
        Assert.Contains("R12形式のDXFファイルの LINE, ARC, CIRCLE、POLYLINE(LINE+ARC)を変換対象とする。", said(0))
    End Sub

    <Fact>
    Sub WoodGearWritesTheSampleGearIntoTheWorkingFolder()
        ' Button1 writes wgear.dxf into the current directory. The test therefore switches to an
        ' empty folder and restores the old directory afterwards.
        Dim d = Folder()
        Dim was = CurDir()
        ChDir(d)
        Dim f = Open()
        Click(f.Button1)
        f.Close()
        ChDir(was)
        Dim names() As String = Nothing
        ' Dxf_ReadLayer returns the count, and the names start at index 1. Skip(1) drops the
        ' unused slot 0.
        Assert.Equal(2, Project1.DXFout.Dxf_ReadLayer(Path.Combine(d, "wgear.dxf"), names))
        Assert.Equal({"0", "Gear"}, names.Skip(1))
        ' Each CIRCLE is followed by its layer, centre and radius: 8, 10, 20, 30 and 40.
        Dim dxf = File.ReadAllLines(Path.Combine(d, "wgear.dxf"))
        ' From a CIRCLE at line k: k+2 is the layer, k+4 and k+6 are the centre x and y, and k+10
        ' is the radius. Off is the centre's distance from the origin.
        Dim circles = Enumerable.Range(0, dxf.Length).Where(Function(k) dxf(k) = "CIRCLE").
            Select(Function(k) New With {.Layer = dxf(k + 2), .R = Val(dxf(k + 10)),
                                         .Off = Math.Round(Math.Sqrt(Val(dxf(k + 4)) ^ 2 + Val(dxf(k + 6)) ^ 2), 6)}).ToList()
        ' The first three circles are centred on the origin on layer 0, with radii 30, 36 and 21.
        ' The next ten lie 30 from the origin on layer Gear, each with radius 3.
        Assert.Equal({"0 0 30", "0 0 36", "0 0 21"}, circles.Take(3).Select(Function(c) c.Layer & " " & c.Off & " " & c.R))
        Assert.Equal(Enumerable.Repeat("Gear 30 3", 10), circles.Skip(3).Select(Function(c) c.Layer & " " & c.Off & " " & c.R))
    End Sub
End Class
