Imports System.IO
Imports Xunit

''' <summary>The rules that the jobs rest on: passes and depths, layers, rapids, arcs and closed polylines.</summary>
Public Class RuleTests

    ''' <summary>Converts the NCC lines with the window's settings and returns the program without block numbers.</summary>
    Private Shared Function Ncd(f As Project1.frmMain, ncc As String) As String()
        ' Calls NCC2NCD directly, with no dialog. Each line is cut after its first space, so
        ' "N0005 (  pass No. 1)" becomes "(  pass No. 1)".
        Dim d = Folder("a.ncc", ncc)
        f.NCC2NCD(Path.Combine(d, "a.ncc"))
        f.Close()
        Return File.ReadAllLines(Path.Combine(d, "a.ncd")).Select(Function(l) l.Substring(l.IndexOf(" "c) + 1)).ToArray()
    End Function

    ''' <summary>
    ''' Each pass descends to the previous depth and then cuts one unit deeper. To 2.8 this gives
    ''' -1, -2, -2.8. With half checked, the first pass goes only to -0.5. Starting at 0.5, the
    ''' passes end at -0.5, -1.5 and -2.5.
    ''' </summary>
    <Theory>
    <InlineData(False, "0", "Z0.000 Z-1.000 Z-1.000 Z-2.000 Z-2.000 Z-2.800")>
    <InlineData(True, "0", "Z0.000 Z-0.500 Z-0.500 Z-1.500 Z-1.500 Z-2.500 Z-2.500 Z-2.800")>
    <InlineData(False, "0.5", "Z0.500 Z-0.500 Z-0.500 Z-1.500 Z-1.500 Z-2.500")>
    Sub EachPassDescendsToTheLastDepthAndCutsOneUnitDeeperUpToTheEnd(half As Boolean, start As String, depths As String)
        Dim f = Open(half)
        f.txtZfm.Text = start
        f.txtZto.Text = "2.8"
        Dim lines = Ncd(f, "Layer_9|G00X0Y0|G01X1Y0")
        ' Each pass writes one comment line and two "G01 Z" lines. So the pass count is half the Z
        ' tokens: 6 / 2 = 3 and 8 / 2 = 4.
        Assert.Equal(depths.Split(" "c).Length \ 2, lines.Count(Function(l) l.StartsWith("(  pass No.")))
        Assert.Equal(depths, String.Join(" ", lines.Where(Function(l) l.StartsWith("G01 Z")).Select(Function(l) l.Split(" "c)(1))))
    End Sub

    <Fact>
    Sub LayerNIsCutOnPassesOneToNAndLayerZeroOrANameNever()
        Dim f = Open()
        ' With an end depth of 3 there are three passes. Layer_1 is cut only in pass 1 and Layer_3
        ' in all three. Layer_0 and Layer_A are never cut, so X5 and X6 never appear.
        f.txtZto.Text = "3"
        Dim lines = Ncd(f, "Layer_1|G00X1Y0|G01X1Y1|Layer_3|G00X3Y0|G01X3Y1|Layer_0|G00X5Y0|G01X5Y1|Layer_A|G00X6Y0|G01X6Y1")
        Assert.Equal({"(  pass No. 1)", "(Layer_1)", "(Layer_3)", "(  pass No. 2)", "(Layer_3)", "(  pass No. 3)", "(Layer_3)"},
                     lines.Where(Function(l) l.StartsWith("(") AndAlso Not l.Contains("start")))
        Assert.Equal({"G01 X1 Y1 F140.000", "G01 X3 Y1 F140.000", "G01 X3 Y1 F140.000", "G01 X3 Y1 F140.000"},
                     lines.Where(Function(l) l.StartsWith("G01 X")))
    End Sub

    <Fact>
    Sub ARapidIsLeftOutWhereTheNextShapeStartsAtTheLastEnd()
        ' The rapid to (10, 0), where the last cut ended, is dropped. The cut stays at depth. The
        ' rapid to (20, 20) still lifts to Z3 and plunges again. Skip(4) passes over the header.
        Dim lines = Ncd(Open(), "Layer_1|G00X0Y0|G01X10Y0|G00X10Y0|G01X10Y10|G00X20Y20|G01X30Y20")
        Assert.Equal({"(  pass No. 1)", "(Layer_1)", "G00 Z3.000 F200.000", "G00 X0 Y0 F150.000", "G01 Z0.000 F200.000",
                      "G01 Z-1.000 F60.000", "G01 X10 Y0 F140.000", "G01 X10 Y10 F140.000", "G00 Z3.000 F200.000",
                      "G00 X20 Y20 F150.000", "G01 Z0.000 F200.000", "G01 Z-1.000 F60.000", "G01 X30 Y20 F140.000"},
                     lines.Skip(4).Take(13))
    End Sub

    <Theory>
    <InlineData(10, 0, 0, 10, 0.414213562, -10, 0)>
    <InlineData(0, 10, 10, 0, -0.414213562, 0, -10)>
    Sub GetGcodeIJPutsTheCentreLeftOfTheChordForAPositiveBulgeAndRightForANegative(x1 As Double, y1 As Double, x2 As Double, y2 As Double, bulge As Double, i As Double, j As Double)
        Dim ij = Project1.DXFout.GetGcodeIJ(x1, y1, x2, y2, bulge)
        Assert.Equal(i, Val(ij.Substring(1)), 4)
        Assert.Equal(j, Val(ij.Substring(ij.IndexOf("J"c) + 1)), 4)
    End Sub

    <Fact>
    Sub OnlyAClosedPolylineEndsWithASegmentBackToItsStartShapedByTheLastBulge()
        ' The first polyline has 70 set to 1, and its last vertex has bulge 1. Its closing half
        ' circle from (10, 10) to (0, 0) is centred at (5, 5), giving I-5 and J-5. The second
        ' polyline has 70 set to 0 and gets no closing segment.
        Dim d = Folder("a.dxf", "  0|SECTION|  2|ENTITIES|  0|POLYLINE|  8|1| 66|1| 70|1|" &
            "  0|VERTEX|  8|1| 10|0.0| 20|0.0|  0|VERTEX|  8|1| 10|10.0| 20|0.0|  0|VERTEX|  8|1| 10|10.0| 20|10.0| 42|1.0|" &
            "  0|SEQEND|  8|1|  0|POLYLINE|  8|1| 66|1| 70|0|  0|VERTEX|  8|1| 10|20.0| 20|0.0|  0|VERTEX|  8|1| 10|30.0| 20|0.0|" &
            "  0|SEQEND|  8|1|  0|ENDSEC|  0|EOF")
        Dim f = Open()
        Click(f.btnDXF2NCC, Path.Combine(d, "a.dxf"))
        f.Close()
        Assert.Equal({"Layer_1", "G00X0.00000Y0.00000", "G01X10.00000Y0.00000", "G01X10.00000Y10.00000",
                      "G03X0.00000Y0.00000I-5.000000J-5.000000", "G00X20.00000Y0.00000", "G01X30.00000Y0.00000"},
                     File.ReadAllLines(Path.Combine(d, "a.ncc")))
    End Sub

    Private Delegate Function Reader(flname As String, ByRef buf() As String, ByRef dat(,) As Double) As Long

    ''' <summary>Runs a DXFout reader on the file and returns its rows as "layer:values".</summary>
    Private Shared Function Rows(r As Reader, file As String) As String()
        Dim buf() As String = Nothing, dat(,) As Double = Nothing
        Dim n = r(file, buf, dat)
        ' Rows run from 1 to the count. dat is indexed field first, then entity.
        Return Enumerable.Range(1, CInt(n)).Select(Function(k) buf(k) & ":" & String.Join(" ", Enumerable.Range(0, dat.GetLength(0)).Select(Function(c) dat(c, k)))).ToArray()
    End Function

    <Fact>
    Sub TheDxfReadersTakeEachEntityAndVertexInTurnWhateverValueEndsTheOneBefore()
        ' The file includes a POINT, which no reader takes, and an entity with no trailing codes.
        ' It also has a POLYLINE with no 70 group.
        Dim file = Path.Combine(Folder("a.dxf", "  0|SECTION|  2|ENTITIES|  0|POINT|  8|0| 10|1| 20|1| 30|0|" &
            "  0|LINE|  8|0| 10|0| 20|0| 30|0| 11|10| 21|0| 31|0|  0|ARC|  8|0| 10|10| 20|10| 30|0| 40|5| 50|270| 51|0|" &
            "  0|CIRCLE|  8|0| 10|20| 20|20| 30|0| 40|3|  0|POLYLINE|  8|0| 66|1| 70|1|" &
            "  0|VERTEX|  8|0| 10|1| 20|2| 30|0|  0|VERTEX|  8|0| 10|3| 20|4| 30|0| 42|1|  0|SEQEND|  8|0|" &
            "  0|POLYLINE|  8|0| 66|1|  0|VERTEX|  8|0| 10|5| 20|6| 30|0|  0|SEQEND|  8|0|  0|ENDSEC|  0|EOF"), "a.dxf")
        Assert.Equal({"0:0 0 0 10 0 0"}, Rows(AddressOf Project1.DXFout.Dxf_ReadLine, file))
        Assert.Equal({"0:10 10 0 5 270 0"}, Rows(AddressOf Project1.DXFout.Dxf_ReadArc, file))
        Assert.Equal({"0:20 20 0 3"}, Rows(AddressOf Project1.DXFout.Dxf_ReadCircle, file))
        ' The combined reader pads the CIRCLE to six columns with zeros.
        Assert.Equal({"0:0 0 0 10 0 0", "0:10 10 0 5 270 0", "0:20 20 0 3 0 0"}, Rows(AddressOf Project1.DXFout.Dxf_ReadLineArcCircle, file))
        ' Vertex columns are x, y, z and bulge, taken from both polylines.
        Dim vertices = {"0:1 2 0 0 0 0", "0:3 4 0 1 0 0", "0:5 6 0 0 0 0"}
        Assert.Equal(vertices, Rows(AddressOf Project1.DXFout.Dxf_ReadPolyLine, file))
        Assert.Equal(vertices, Rows(AddressOf Project1.DXFout.Dxf_ReadPolyLine2, file))
    End Sub
End Class
