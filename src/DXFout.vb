' Writes DXF drawing files and reads them back, treating each file as text lines that alternate a
' group code and its value. Every writer routine prints one section header, table, layer or entity
' to file number 3, so a caller opens number 3 and emits them in order: DxfHeaderTables,
' DxfLayerBegin, each DxfLayer, DxfEndTAB, DxfEndSec, DxfHeaderEntities, the entities, DxfEndSec,
' DxfEOF, then FileClose. The reader functions open the named file on number 1 and use DxfFind4 to
' stop just past a SECTION or TABLE header. They then walk code/value pairs, filling a 1-based
' name array and a [field, row] Double array that grows by one row per entity. GetGcodeIJ turns a
' polyline bulge between two points into G-code I/J centre offsets, and main1 turns a vertex/face
' text table plus displacement blocks into 3DFACE entities.
Option Strict Off
Option Explicit On
Module DXFout
	
	Private Const Pai As Double = 3.141592654 '円周率
	''' <summary>
	''' Dividing a radian value by Rad gives degrees, as GetGcodeIJ does; multiplying degrees by it
	''' gives radians.
	''' </summary>
	Private Const Rad As Double = Pai / 180 '１度(rad)
	
	''' <summary>
	''' Draws a pin-gear outline into a fixed output file: three concentric circles on layer "0" and
	''' Z small circles on layer "Gear". For example, M = 2 and Z = 20 give D0 = 40 and Di = 20,
	''' circles of radius 20, 22 and 17, and twenty circles of radius 1 spaced 18 degrees apart.
	''' </summary>
	Sub WoodGear(ByVal M As Double, ByVal Z As Short)
		Dim Di, D0 As Double
		Dim Y0, X0 As Double
		Dim i As Short
		Y0 = 0
		X0 = 0
		D0 = M * Z '基準径
		' Di is half of D0, and DxfCircle takes a radius, so the first circle drawn has diameter
		' M*Z.
		Di = D0 / 2 '外歯先径

		FileOpen(3, "wgear.dxf", OpenMode.Output)
		DxfHeaderTables()
		' The count passed here is written as the layer table's code 70, and it matches the two
		' DxfLayer calls that follow.
		DxfLayerBegin(2)
		DxfLayer("0", 7)
		DxfLayer("Gear", 3)
		DxfEndTAB()
		DxfEndSec()
		DxfHeaderEntities()

		DxfCircle("0", X0, Y0, 0, Di)
		' The outer circle lies one module outside Di and the inner one 1.5 modules inside it.
		DxfCircle("0", X0, Y0, 0, Di + M)
		DxfCircle("0", X0, Y0, 0, Di - 1.5 * M)

		' The pin centres sit on the radius-Di circle at angles 2*Pai*i/Z; with Z = 0 the loop
		' body never runs.
		For i = 0 To Z - 1
			X0 = Di * System.Math.Cos(2 * Pai / Z * i)
			Y0 = Di * System.Math.Sin(2 * Pai / Z * i)
			DxfCircle("Gear", X0, Y0, 0, M / 2)
		Next 
		DxfEndSec()
		DxfEOF()
		FileClose()
	End Sub
	
	''' <summary>
	''' Reads a base mesh of vertices and quad faces from file number 1 and then four displacement
	''' blocks from the same file. For each block it writes every face as a 3DFACE at base position
	''' plus twice the displacement. File 1 stays open for reading while file 3 is written; the
	''' final FileClose with no arguments closes both.
	''' </summary>
	Sub main1()
		Dim buf As String
		Dim i As Short
		Dim v As Short
		
		Dim x() As Double
		Dim y() As Double
		Dim z() As Double
		
		' The vertex and face counts are fixed, so the input must hold exactly 480 vertex lines
		' and 456 face lines in index order.
		Dim nVertex As Short = 480
		Dim va, vb, vc, vd As Short
		Dim mode As String
		Dim nFace As Short = 456
		Dim f(,) As Short
		Dim ind As Short
		
		Dim s As Double
		Dim xv, yv, zv As Double
		Dim p1x, p1y, p1z As Double
		Dim p2x, p2y, p2z As Double
		Dim p3x, p3y, p3z As Double
		Dim p4x, p4y, p4z As Double
		
		' All mesh arrays are used from index 1; element 0 is never filled.
		Dim xaxis(nVertex) As Double
		Dim yaxis(nVertex) As Double
		Dim zaxis(nVertex) As Double
		
		ReDim x(nVertex)
		ReDim y(nVertex)
		ReDim z(nVertex)
		ReDim f(nFace, 3)
		
		FileOpen(1, "alp0705s.txt", OpenMode.Input)
		For i = 1 To nVertex
			Input(1, v)
			Input(1, xv)
			Input(1, yv)
			Input(1, zv)
			' Each record starts with its own index, and Stop breaks execution when that index
			' does not equal the loop counter, so out-of-order or missing records halt the run.
			If v = i Then
				xaxis(i) = xv
				' Y and Z are swapped on input, here and again for the displacement blocks, so the
				' file's second coordinate becomes Z in the DXF.
				yaxis(i) = zv
				
				zaxis(i) = yv
			Else
				Stop
			End If
		Next 
		' Each face record holds four 1-based vertex indices that later index the base and
		' displacement arrays.
		For i = 1 To nFace Step 1
			Input(1, v)
			Input(1, va)
			Input(1, vb)
			Input(1, vc)
			Input(1, vd)
			If v = i Then
				f(i, 0) = va
				f(i, 1) = vb
				f(i, 2) = vc
				f(i, 3) = vd
			Else
				Stop
			End If
		Next 
		
		' Only an ENTITIES section is written, with no TABLES section, so the layer names used
		' below are not declared in the file.
		FileOpen(3, "temp3d.dxf", OpenMode.Output)
		
		DxfHeaderEntities()
		
		' s scales every displacement before it is added to the base position.
		s = 2
		For ind = 1 To 4
			mode = "mode-" & Trim(Str(ind))
			' Two lines are consumed before each displacement block, and the remaining lines are
			' read with Input as index, x, y, z.
			buf = LineInput(1)
			buf = LineInput(1)
			For i = 1 To nVertex Step 1
				Input(1, v)
				Input(1, xv)
				Input(1, yv)
				Input(1, zv)
				If v = i Then
					x(i) = xv
					y(i) = zv
					z(i) = yv
				Else
					Stop
				End If
			Next 
			
			For i = 1 To nFace Step 1
				' Faces alternate layer suffixes in runs of 18. For ind = 2, faces 1 to 18 go to
				' "mode-21", faces 19 to 36 to "mode-22", and face 37 to "mode-21" again.
				If (i - 1) Mod 36 < 18 Then
					buf = mode & "1"
				Else
					buf = mode & "2"
				End If
				va = f(i, 0)
				vb = f(i, 1)
				vc = f(i, 2)
				vd = f(i, 3)
				' Each corner is the base vertex plus s times its displacement. Base (1, 0, 0)
				' with displacement (0.5, 0, 0) gives x = 1 + 0.5*2 = 2.
				p1x = xaxis(va) + x(va) * s
				p1y = yaxis(va) + y(va) * s
				p1z = zaxis(va) + z(va) * s
				p2x = xaxis(vb) + x(vb) * s
				p2y = yaxis(vb) + y(vb) * s
				p2z = zaxis(vb) + z(vb) * s
				p3x = xaxis(vc) + x(vc) * s
				p3y = yaxis(vc) + y(vc) * s
				p3z = zaxis(vc) + z(vc) * s
				p4x = xaxis(vd) + x(vd) * s
				p4y = yaxis(vd) + y(vd) * s
				p4z = zaxis(vd) + z(vd) * s
				
				
				Dxf3Dface(buf, p1x, p1y, p1z, p2x, p2y, p2z, p3x, p3y, p3z, p4x, p4y, p4z)
			Next 
		Next 
		
		
		DxfEndSec()
		DxfEOF()
		
		FileClose()
	End Sub
	'①Dxf_ReadLayer
	'機能  :DXFファイル を開き、レイヤーの数とレイヤー名の一覧を配列にいれて返す
	'返り値 :正常終了の場合、レイヤー数を返す
	'異常終了の場合、-1を返す
	'引数
	'flname(I)  DXFファイルの名称
	'buf(O)   獲得したレイヤー名
	'
	Function Dxf_ReadLayer(ByVal flname As String, ByRef buf() As String) As Short
		' Returns the layer count, or -1 when the TABLES section or the LAYER table is not found.
		' Names land in buf(1..n), and buf(0) is unused.
		Dim a1, a2 As String
		Dim i As Short
		Dim nLayer As Short
		Dim sw As Boolean
		Dim layer As String
		Dxf_ReadLayer = 0
		layer = ""
		FileOpen(1, flname, OpenMode.Input)
		sw = DxfFind4("SECTION", "TABLES")
		If sw = True Then
			sw = DxfFind4("TABLE", "LAYER")
			If sw = True Then
				' The first code-70 pair after the LAYER table header gives the count used to size
				' buf; this is what DxfLayerBegin writes.
				Do While EOF(1) = False
					a1 = LineInput(1)
					a2 = LineInput(1)
					If Trim(a1) = "70" Then
						nLayer = Val(a2)
						Exit Do
					End If
				Loop 
				ReDim buf(nLayer)
				i = 0
				' Each DxfFind2 call continues from where the last one stopped, so successive
				' calls yield the layer names in file order. The names are stored untrimmed.
				Do 
					sw = DxfFind2("LAYER", layer)
					If sw = True Then
						i = i + 1
						buf(i) = layer
						' The count is returned only once nLayer names have been read; if the file
						' runs out first, the result stays 0.
						If i = nLayer Then
							Dxf_ReadLayer = nLayer
							Exit Do
						End If
					Else
						Exit Do
					End If
				Loop 
			Else
				Dxf_ReadLayer = -1
			End If
		Else
			Dxf_ReadLayer = -1
		End If
		FileClose()
	End Function
	'②Dxf_ReadLineArcCircle
	'機能  :DXFファイルの線分 and 円弧の属性を獲得する
	'引数
	'flname(I)  DXFファイルの名称
	'buf(O)   レイヤー名を獲得
	'dat(O)   DXFデータ獲得
	'
	Function Dxf_ReadLineArcCircle(ByVal flname As String, ByRef buf() As String, ByRef dat(,) As Double) As Long
		' Reads LINE, ARC and CIRCLE entities into shared rows: buf(row) holds the layer and
		' dat(0..5, row) the values. LINE stores start and end points, ARC stores centre, radius
		' and start/end angles, and CIRCLE stores centre and radius, leaving columns 4 and 5 at 0.
		Dim nLine, nArc, nCircle As Long
		Dim a1, a2 As String
		Dim sw As Boolean
		nLine = 0
		nArc = 0
		nCircle = 0
		FileOpen(1, flname, OpenMode.Input)
		sw = DxfFind4("SECTION", "ENTITIES")
		If sw = True Then
			' Lines are read two at a time as a code and a value, which relies on DxfFind4 having
			' left the file on a pair boundary.
			Do While EOF(1) = False
				a1 = LineInput(1)
				a2 = LineInput(1)
				If Trim(a1) = "0" Then
					a2 = Trim(a2)
					Select Case a2
						Case "LINE"
							nLine = nLine + 1
							ReDim Preserve buf(nLine)
							' ReDim Preserve can only resize the last dimension, which is why rows
							' are the second index of dat.
							ReDim Preserve dat(5, nLine)
							' The inner loop ends only at the code this reader treats as last for
							' the entity (31 here, 51 for ARC, 40 for CIRCLE). Until that code
							' appears it keeps consuming the following pairs.
							Do While EOF(1) = False
								a1 = LineInput(1)
								a2 = LineInput(1)
								Select Case Trim(a1)
									Case "6"
									Case "8" '--8 レイヤー
										buf(nLine) = Trim(a2)
									Case "10" 'x1
										dat(0, nLine) = Val(a2)
									Case "20" 'y1
										dat(1, nLine) = Val(a2)
									Case "30" 'z1
										dat(2, nLine) = Val(a2)
									Case "11" 'x2
										dat(3, nLine) = Val(a2)
									Case "21" 'y2
										dat(4, nLine) = Val(a2)
									Case "31" 'z2
										dat(5, nLine) = Val(a2)
										Exit Do
								End Select
							Loop 
						Case "ARC"
							nArc = nArc + 1
							' Every entity takes the next row, so nLine counts the rows of all three kinds.
							nLine = nLine + 1
							ReDim Preserve buf(nLine)
							ReDim Preserve dat(5, nLine)
							Do While EOF(1) = False
								a1 = LineInput(1)
								a2 = LineInput(1)
								Select Case Trim(a1)
									Case "8" '--8 レイヤー
										buf(nLine) = Trim(a2)
									Case "10" 'xc
										dat(0, nLine) = Val(a2)
									Case "20" 'yc
										dat(1, nLine) = Val(a2)
									Case "30" 'zc
										dat(2, nLine) = Val(a2)
									Case "40" 'rc
										dat(3, nLine) = Val(a2)
									Case "50" '開始角度
										dat(4, nLine) = Val(a2)
									Case "51" '終了角度
										dat(5, nLine) = Val(a2)
										Exit Do
								End Select
							Loop 
						Case "CIRCLE"
							nCircle = nCircle + 1
							nLine = nLine + 1
							ReDim Preserve buf(nLine)
							ReDim Preserve dat(5, nLine)
							Do While EOF(1) = False
								a1 = LineInput(1)
								a2 = LineInput(1)
								Select Case Trim(a1)
									Case "8" '--8 レイヤー
										buf(nLine) = Trim(a2)
									Case "10" 'xc
										dat(0, nLine) = Val(a2)
									Case "20" 'yc
										dat(1, nLine) = Val(a2)
									Case "30" 'zc
										dat(2, nLine) = Val(a2)
									Case "40" 'rc
										dat(3, nLine) = Val(a2)
										Exit Do
								End Select
							Loop 
					End Select
				End If
			Loop 
		End If
		Dxf_ReadLineArcCircle = nLine
		FileClose()
	End Function
	'③Dxf_ReadLine
	'機能  :DXFファイル線分の属性を獲得する
	'返り値 :獲得データ数を返す
	'引数
	'flname(I)  DXFファイルの名称
	'buf(O)   レイヤー名を獲得
	'dat(O)   DXFデータ獲得
	'
	Function Dxf_ReadLine(ByVal flname As String, ByRef buf() As String, ByRef dat(,) As Double) As Long
		' Reads only LINE entities, one row each: start point in columns 0 to 2 and end point in 3
		' to 5. Returns the number of rows, and other entity types are skipped.
		Dim nLine As Long
		Dim a1, a2 As String
		Dim sw As Boolean
		nLine = 0
		FileOpen(1, flname, OpenMode.Input)
		sw = DxfFind4("SECTION", "ENTITIES")
		If sw = True Then
			Do While EOF(1) = False
				a1 = LineInput(1)
				a2 = LineInput(1)
				If Trim(a1) = "0" Then
					a2 = Trim(a2)
					Select Case a2
						Case "LINE"
							nLine = nLine + 1
							ReDim Preserve buf(nLine)
							ReDim Preserve dat(5, nLine)
							Do While EOF(1) = False
								a1 = LineInput(1)
								a2 = LineInput(1)
								Select Case Trim(a1)
									Case "6"
									Case "8" '--8 レイヤー
										buf(nLine) = Trim(a2)
									Case "10" 'x1
										dat(0, nLine) = Val(a2)
									Case "20" 'y1
										dat(1, nLine) = Val(a2)
									Case "30" 'z1
										dat(2, nLine) = Val(a2)
									Case "11" 'x2
										dat(3, nLine) = Val(a2)
									Case "21" 'y2
										dat(4, nLine) = Val(a2)
									Case "31" 'z2
										dat(5, nLine) = Val(a2)
										Exit Do
								End Select
							Loop 
					End Select
				End If
			Loop 
		End If
		Dxf_ReadLine = nLine
		FileClose()
	End Function
	'④Dxf_ReadArc
	'機能  :DXFファイル円弧の属性を獲得する
	'返り値 :獲得データ数を返す
	'引数
	'flname(I)  DXFファイルの名称
	'buf(O)   レイヤー名を獲得
	'dat(O)   DXFデータ獲得
	'
	Function Dxf_ReadArc(ByVal flname As String, ByRef buf() As String, ByRef dat(,) As Double) As Long
		Dim nArc As Long
		Dim a1, a2 As String
		Dim sw As Boolean
		nArc = 0
		' Same scan as Dxf_ReadLine, but for ARC entities only. Each row holds centre, radius,
		' then start and end angle as stored in the file.
		FileOpen(1, flname, OpenMode.Input)
		sw = DxfFind4("SECTION", "ENTITIES")
		If sw = True Then
			Do While EOF(1) = False
				a1 = LineInput(1)
				a2 = LineInput(1)
				If Trim(a1) = "0" Then
					a2 = Trim(a2)
					Select Case a2
						Case "ARC"
							nArc = nArc + 1
							ReDim Preserve buf(nArc)
							ReDim Preserve dat(5, nArc)
							Do While EOF(1) = False
								a1 = LineInput(1)
								a2 = LineInput(1)
								Select Case Trim(a1)
									Case "8" '--8 レイヤー
										buf(nArc) = Trim(a2)
									Case "10" 'xc
										dat(0, nArc) = Val(a2)
									Case "20" 'yc
										dat(1, nArc) = Val(a2)
									Case "30" 'zc
										dat(2, nArc) = Val(a2)
									Case "40" 'rc
										dat(3, nArc) = Val(a2)
									Case "50" '開始角度
										dat(4, nArc) = Val(a2)
									Case "51" '終了角度
										dat(5, nArc) = Val(a2)
										Exit Do
								End Select
							Loop 
					End Select
				End If
			Loop 
		End If
		Dxf_ReadArc = nArc
		FileClose()
	End Function
	'⑤Dxf_ReadCircle
	'機能  :DXFファイル円の属性を獲得する
	'返り値 :獲得データ数を返す
	'引数
	'flname(I)  DXFファイルの名称
	'buf(O)   レイヤー名を獲得
	'dat(O)   DXFデータ獲得
	'
	Function Dxf_ReadCircle(ByVal flname As String, ByRef buf() As String, ByRef dat(,) As Double) As Long
		Dim nCircle As Long
		Dim a1, a2 As String
		Dim sw As Boolean
		nCircle = 0
		FileOpen(1, flname, OpenMode.Input)
		sw = DxfFind4("SECTION", "ENTITIES")
		If sw = True Then
			Do While EOF(1) = False
				a1 = LineInput(1)
				a2 = LineInput(1)
				If Trim(a1) = "0" Then
					a2 = Trim(a2)
					Select Case a2
						Case "CIRCLE"
							nCircle = nCircle + 1
							ReDim Preserve buf(nCircle)
							' Circles need only four values, so this array's first dimension is 0
							' to 3, unlike the six-value arrays of the other readers.
							ReDim Preserve dat(3, nCircle)
							Do While EOF(1) = False
								a1 = LineInput(1)
								a2 = LineInput(1)
								Select Case Trim(a1)
									Case "8" '--8 レイヤー
										buf(nCircle) = Trim(a2)
									Case "10" 'xc
										dat(0, nCircle) = Val(a2)
									Case "20" 'yc
										dat(1, nCircle) = Val(a2)
									Case "30" 'zc
										dat(2, nCircle) = Val(a2)
									Case "40" 'rc
										dat(3, nCircle) = Val(a2)
										Exit Do
								End Select
							Loop 
					End Select
				End If
			Loop 
		End If
		Dxf_ReadCircle = nCircle
		FileClose()
	End Function
	'⑥Dxf_ReadPolyLine
	'機能  :DXFファイル連続直線をPOLYLINEとして獲得する（片方が開いた場合の属性を獲得する）
	'返り値 :獲得データ数を返す
	'引数
	'flname(I)  DXFファイルの名称
	'buf(O)   レイヤー名を獲得
	'dat(O)   DXFデータ獲得
	'
	Function Dxf_ReadPolyLine(ByVal flname As String, ByRef buf() As String, ByRef dat(,) As Double) As Long
		' Reads POLYLINE entities vertex by vertex, one row per vertex: x, y, z and bulge (code
		' 42) in columns 0 to 3. Vertices of all polylines are concatenated in one array, and the
		' return value is the total row count.
		Dim nPolyLine As Long
		Dim a1, a2 As String
		Dim sw As Boolean
		Dim f As Boolean
		Dim pline As Short
		Dim y0, x0 As Double
		nPolyLine = 0
		FileOpen(1, flname, OpenMode.Input)
		sw = DxfFind4("SECTION", "ENTITIES")
		If sw = True Then
			' pline is a state flag. 0 means outside a polyline, 1 means inside one, and 2 means
			' inside one whose header carried code 70.
			pline = 0
			f = False
			Do While EOF(1) = False
				' While inside a polyline, the VERTEX code/value pair has already been consumed by
				' the inner loop, so no pair is read here. Instead a1 and a2 are set so control
				' re-enters the VERTEX case.
				If pline = 0 Then
					a1 = LineInput(1)
					a2 = LineInput(1)
				Else
					a1 = "0"
				End If
				If Trim(a1) = "0" Then
					If pline = 0 Then
						a2 = Trim(a2)
					Else
						a2 = "VERTEX"
					End If
					Select Case a2
						Case "VERTEX"
							If pline > 0 Then
								nPolyLine = nPolyLine + 1
								ReDim Preserve buf(nPolyLine)
								ReDim Preserve dat(5, nPolyLine)
								Do While EOF(1) = False
									a1 = LineInput(1)
									a2 = LineInput(1)
									' Replacing a code-0 line with its value lets the same Select
									' handle both numeric group codes and the VERTEX and SEQEND
									' entity names.
									If Trim(a1) = "0" Then a1 = a2 'VERTEX, SEQEND
									Select Case Trim(a1)
										Case "6"
										Case "8" '--8 レイヤー
											buf(nPolyLine) = Trim(a2)
										Case "10" 'xc
											dat(0, nPolyLine) = Val(a2)
											' x0 and y0 take coordinates only while pline is 2,
											' that is, for the first vertex after a header with
											' code 70; the next VERTEX resets pline to 1.
											If pline = 2 Then
												x0 = dat(0, nPolyLine)
											End If
										Case "20" 'yc
											dat(1, nPolyLine) = Val(a2)
											If pline = 2 Then
												y0 = dat(1, nPolyLine)
											End If
										Case "30" 'zc
											dat(2, nPolyLine) = Val(a2)
										Case "42" 'bubkle
											dat(3, nPolyLine) = Val(a2)
										Case "VERTEX"
											pline = 1
											Exit Do
										' SEQEND ends the polyline: the state returns to 0, so the
										' outer loop reads fresh pairs again.
										Case "SEQEND"
											If f Then
											End If
											pline = 0
											f = False
											Exit Do
									End Select
								Loop 
							End If
						Case "POLYLINE"
							' Header pairs of the POLYLINE itself are read and dropped until the
							' first VERTEX. Any code-70 pair, whatever its value, sets pline to 2
							' and f to True.
							pline = 1
							Do While EOF(1) = False
								a1 = LineInput(1)
								a2 = LineInput(1)
								If Trim(a1) = "0" Then a1 = a2 'VERTEX, SEQEND
								Select Case Trim(a1)
									Case "8"
									Case "10"
									Case "20"
									Case "30"
									Case "70"
										pline = 2
										f = True '閉じる
									Case "VERTEX"
										Exit Do
								End Select
							Loop 
					End Select
				End If
			Loop 
		End If
		Dxf_ReadPolyLine = nPolyLine
		FileClose()
	End Function
	'⑦Dxf_ReadPolyLine2
	'機能  :DXFファイル連続直線をPOLYLINEとして獲得する（片方が開いた場合の属性を獲得する）
	'返り値 :獲得データ数を返す
	'引数
	'flname(I)  DXFファイルの名称
	'buf(O)   レイヤー名を獲得
	'dat(O)   DXFデータ獲得
	'
	Function Dxf_ReadPolyLine2(ByVal flname As String, ByRef buf() As String, ByRef dat(,) As Double) As Long
		' Uses the same row layout as Dxf_ReadPolyLine. begin_row keeps the row index of the first
		' vertex of the current polyline.
		Dim nPolyLine As Long
		' Unlike Dxf_ReadPolyLine, the vertex reading is nested inside the POLYLINE case, so no
		' state flag is carried between outer iterations.
		Dim a1, a2 As String
		Dim sw As Boolean
		Dim f, seqend, begin_v As Boolean
		Dim begin_row As Long
		nPolyLine = 0
		FileOpen(1, flname, OpenMode.Input)
		sw = DxfFind4("SECTION", "ENTITIES")
		If sw = True Then
			Do While EOF(1) = False
				a1 = LineInput(1)
				a2 = LineInput(1)
				If Trim(a1) = "0" Then
					a2 = Trim(a2)
					Select Case a2
						Case "POLYLINE"
							f = False
							' The header is skipped up to the first VERTEX. f becomes True if any
							' code-70 pair appears, whatever its value.
							Do While EOF(1) = False
								a1 = LineInput(1)
								a2 = LineInput(1)
								If Trim(a1) = "0" Then a1 = a2 'VERTEX, SEQEND
								Select Case Trim(a1)
									Case "70"
										f = True '閉じる
									Case "VERTEX"
										Exit Do
								End Select
							Loop 
							seqend = False
							begin_v = True
							' Each pass allocates one row and fills it until the next VERTEX or
							' the SEQEND. A polyline with three vertices therefore adds three
							' rows, the last ending at SEQEND.
							Do While EOF(1) = False
								nPolyLine = nPolyLine + 1
								ReDim Preserve buf(nPolyLine)
								ReDim Preserve dat(5, nPolyLine)
								Do While EOF(1) = False
									a1 = LineInput(1)
									a2 = LineInput(1)
									If Trim(a1) = "0" Then a1 = a2 'VERTEX, SEQEND
									Select Case Trim(a1)
										Case "6"
										Case "8" '--8 レイヤー
											buf(nPolyLine) = Trim(a2)
										Case "10" 'xc
											dat(0, nPolyLine) = Val(a2)
										Case "20" 'yc
											dat(1, nPolyLine) = Val(a2)
										Case "30" 'zc
											dat(2, nPolyLine) = Val(a2)
										Case "42" 'bubkle
											dat(3, nPolyLine) = Val(a2)
										Case "VERTEX"
											Exit Do
										Case "SEQEND"
											seqend = True
											Exit Do
									End Select
								Loop 
								If begin_v = True Then
									begin_row = nPolyLine
									begin_v = False
								End If
								If seqend = True Then 'ポリライン終端？
									Exit Do
								End If
							Loop 
							If f Then
							End If
					End Select
				End If
			Loop 
		End If
		Dxf_ReadPolyLine2 = nPolyLine
		FileClose()
	End Function
	'機能  :Gコードの円弧Ｉ・Ｊのコードを獲得する
	'返り値 :Ｉ・ＪのGコード
	'
	'引数
	'sx1, sy1  円弧の開始座標
	'sx2, sy2  円弧の終了座標
	'ta   開き角度(tan)
	'
	Function GetGcodeIJ(ByVal sx1 As Double, ByVal sy1 As Double, ByVal sx2 As Double, ByVal sy2 As Double, ByVal ta As Double) As String
		Dim aa, i, j, a As Double
		Dim L, lx, ly As Double
		'ラジアンを角度に（ふせるため４を２で割ってぁります）
		a = System.Math.Atan(ta) / Rad * 4 / 2 '開き角度
		lx = sx2 - sx1 : ly = sy2 - sy1
		' L is half the chord length from the start point to the end point.
		L = System.Math.Sqrt(lx * lx + ly * ly) / 2 '半径
		'ta=tan(gamma/2)の計算
		Select Case lx
			Case 0
				If ly < 0 Then
					aa = 270
				Else
					aa = 90
				End If
			Case Is > 0
				aa = System.Math.Atan(ly / lx) / Rad
				If aa < 0 Then
					aa = aa + 360
				End If
			Case Is < 0
				aa = System.Math.Atan(ly / lx) / Rad
				aa = aa + 180
		End Select
		' L*tan(90 - a) is the distance from the chord midpoint to the centre. A negative bulge
		' makes it negative, putting the centre on the other side of the chord.
		j = L * System.Math.Tan((90 - a) * Rad)
		' The centre lies perpendicular to the chord, at aa + 90 degrees from its midpoint. Start
		' (0,0), end (2,0) and ta = 1 give a = 90, L = 1, aa = 0 and a distance of 0, so the
		' result is "I1.000000J0.000000".
		i = j * System.Math.Cos((aa + 90) * Rad) + lx / 2
		j = j * System.Math.Sin((aa + 90) * Rad) + ly / 2
		GetGcodeIJ = "I" & Format(i, "####0.000000") & "J" & Format(j, "####0.000000")
	End Function
	
	'機能  :指定のレイヤーが存在するか調べる（主にレイヤーテーブルを走査する）
	'返り値 :レイヤーが存在する場合、Trueを返す
	'引数
	'a2(I)    レイヤー名
	'c3(O)    LayerをみつけたらLayerの名前を返す
	Function DxfFind2(ByRef a2 As String, ByRef c3 As String) As Boolean
		' Reads file number 1 from its current position. It looks for a "0" line followed by a
		' line equal to a2, then reads pairs until code 2 and returns that value untrimmed in c3.
		' At end of file it returns False and leaves c3 empty.
		Dim a1, b1, a3, b3 As String
		Dim f As Boolean
		c3 = ""
		f = False
		' Lines are read one at a time rather than in pairs, so a match can start on any line.
		Do While EOF(1) = False
			a1 = LineInput(1)
			If Trim(a1) = "0" Then
				b1 = LineInput(1)
				If Trim(b1) = a2 Then
					f = True
					Do While EOF(1) = False
						a3 = LineInput(1)
						b3 = LineInput(1)
						If Trim(a3) = "2" Then
							c3 = b3
							Exit Do
						End If
					Loop 
					Exit Do
				End If
			End If
		Loop 
		DxfFind2 = f
	End Function
	'機能  :指定のセクションが存在するか調べる
	'返り値 :セクションが存在する場合、Trueを返す
	'引数
	'a2(I)    セクション名
	'a4(I)    セクションへの属性名
	Function DxfFind4(ByRef a2 As String, ByRef a4 As String) As Boolean
		' Used to position file number 1 just after a "0 / a2 / 2 / a4" header, so that later
		' reads start at that section's or table's first pair. If no such header exists it returns
		' False with the file read to its end.
		Dim a1, b1, a3, b3 As String
		Dim f As Boolean
		f = False
		Do While EOF(1) = False
			a1 = LineInput(1)
			If Trim(a1) = "0" Then
				b1 = LineInput(1)
				' If the pair after a2 is not code 2 with value a4, the scan resumes at the
				' following line, so an earlier section with another name is passed over.
				If Trim(b1) = a2 Then
					a3 = LineInput(1)
					b3 = LineInput(1)
					If Trim(a3) = "2" And Trim(b3) = a4 Then
						f = True
						Exit Do
					End If
				End If
			End If
		Loop 
		DxfFind4 = f
	End Function
	''' <summary>
	''' Writes a test drawing: a 100-unit grid, four points, a circle and an arc.
	''' </summary>
	Sub dxftest()
		Dim i As Short
		Dim x, y As Double
		FileOpen(3, "temp.dxf", OpenMode.Output)
		
		DxfHeaderTables()
		DxfLayerBegin(3)
		DxfLayer("0", 7)
		DxfLayer("Layer01", 1)
		DxfLayer("Layer02", 2)
		DxfEndTAB()
		DxfEndSec()
		DxfHeaderEntities()
		
		' The x loop gives 11 vertical lines from 0 to 1000, and the y loop 9 horizontal lines
		' from 0 to 800.
		x = 0
		Do While x <= 1000
			DxfLine("Grid", x, 0, 0, x, 800, 0)
			x = x + 100
		Loop 
		y = 0
		Do While y <= 800
			DxfLine("Grid", 0, y, 0, 1000, y, 0)
			y = y + 100
		Loop 
		' The points are placed at x = 520, 540, 560 and 580, all at y = 520.
		For i = 20 To 80 Step 20
			DxfPoint("Point", 500 + i, 520, 0)
		Next 
		DxfCircle("Circle", 300, 200, 0, 300)
		DxfArc("Arc", 600, 600, 0, 400, 135, 315)
		
		DxfEndSec()
		DxfEOF()
		
		FileClose()
	End Sub

	''' <summary>
	''' Str always uses a period as the decimal separator and adds a leading space for non-negative
	''' values. Trimming turns 2.5 into "2.5", while -1 stays "-1".
	''' </summary>
	Public Function TrimLR(ByRef a As Double) As String
		Dim ts As String
		ts = Str(a)
		ts = RTrim(ts)
		ts = LTrim(ts)
		TrimLR = ts
	End Function
	''' <summary>
	''' Uses the module's Pai, so Deg2Rad(180) returns exactly Pai.
	''' </summary>
	Public Function Deg2Rad(ByVal a As Double) As Double
		Deg2Rad = a / 180 * Pai
	End Function
	''' <summary>
	''' The angles a1 and a2 are written exactly as passed, so the caller gives them in degrees, as
	''' DXF expects, for example 135 and 315 in dxftest.
	''' </summary>
	Public Sub DxfArc(ByRef Layer As String, ByRef xc As Double, ByRef yc As Double, ByRef zc As Double, ByRef rc As Double, ByRef a1 As Double, ByRef a2 As Double)
		PrintLine(3, "  0")
		PrintLine(3, "ARC") '--ARCの文字列
		PrintLine(3, "  8") '--スタイル設定
		PrintLine(3, Layer) '--レイヤー指定子
		PrintLine(3, " 10") '--Xc
		PrintLine(3, TrimLR(xc))
		PrintLine(3, " 20") '--Yc
		PrintLine(3, TrimLR(yc))
		PrintLine(3, " 30") '--Zc
		PrintLine(3, TrimLR(zc))
		PrintLine(3, " 40") '--円の大きさ
		PrintLine(3, TrimLR(rc))
		PrintLine(3, " 50") '--A1開始角度
		PrintLine(3, TrimLR(a1))
		PrintLine(3, " 51") '--A2終了角度
		PrintLine(3, TrimLR(a2))
	End Sub
	''' <summary>
	''' Writes a CIRCLE; rc is a radius, so callers pass half of any diameter.
	''' </summary>
	Public Sub DxfCircle(ByRef Layer As String, ByRef xc As Double, ByRef yc As Double, ByRef zc As Double, ByRef rc As Double)
		PrintLine(3, "  0")
		PrintLine(3, "CIRCLE") '--CIRCLEの文字列
		PrintLine(3, "  8") '--スタイル設定
		PrintLine(3, Layer) '--レイヤー指定子
		PrintLine(3, " 10") '--X1
		PrintLine(3, TrimLR(xc))
		PrintLine(3, " 20") '--Y1
		PrintLine(3, TrimLR(yc))
		PrintLine(3, " 30") '--Z1
		PrintLine(3, TrimLR(zc))
		PrintLine(3, " 40") '--半径
		PrintLine(3, TrimLR(rc))
	End Sub
	'********************************************************************
	'Dxf形式のEOFヘッダー
	'********************************************************************

	Public Sub DxfEOF()
		' This must be the last thing written before the file is closed.
		PrintLine(3, "  0")
		PrintLine(3, "EOF")
	End Sub

	'********************************************************************
	'DXFファイルの共通セクション(3)フッターの出力
	'<<使用法>>
	'DxfEndTAB
	'********************************************************************

	Public Sub DxfEndTAB()
		' Closes the table opened by DxfLayerBegin. DxfEndSec must still follow to close the
		' TABLES section.
		PrintLine(3, "  0")
		PrintLine(3, "ENDTAB")
	End Sub

	'********************************************************************
	'DXFファイルのセクションフッターの出力
	'<<使用法>>
	'DxfEndSec
	'********************************************************************

	Public Sub DxfEndSec()
		' Closes whichever SECTION was opened last, so each DxfHeader* call needs exactly one
		' matching call here.
		PrintLine(3, "  0")
		PrintLine(3, "ENDSEC")
	End Sub

	'********************************************************************
	'基本的なDxf形式のヘッダーを出力します。
	'<<使用法>>
	'DxfHeader
	'********************************************************************

	Public Sub DxfHeader()
		' Opens a HEADER section, which the caller closes with DxfEndSec.
		PrintLine(3, "  0")
		PrintLine(3, "SECTION")
		PrintLine(3, "  2")
		PrintLine(3, "HEADER")
	End Sub

	''' <summary>
	''' Opens the TABLES section; the layer table written by DxfLayerBegin and DxfLayer goes inside
	''' it.
	''' </summary>
	Public Sub DxfHeaderTables()
		PrintLine(3, "  0")
		PrintLine(3, "SECTION")
		PrintLine(3, "  2")
		PrintLine(3, "TABLES")
	End Sub

	Public Sub DxfHeaderBlocks()
		PrintLine(3, "  0")
		PrintLine(3, "SECTION")
		PrintLine(3, "  2")
		PrintLine(3, "BLOCKS")
	End Sub

	''' <summary>
	''' Opens the ENTITIES section that the entity writers, and the readers' DxfFind4 search, depend
	''' on.
	''' </summary>
	Public Sub DxfHeaderEntities()
		PrintLine(3, "  0")
		PrintLine(3, "SECTION")
		PrintLine(3, "  2")
		PrintLine(3, "ENTITIES")
	End Sub

	''' <summary>
	''' Writes the LAYER table header with nLayer as code 70. Dxf_ReadLayer sizes its result from
	''' this value, so it should equal the number of DxfLayer calls that follow.
	''' </summary>
	Public Sub DxfLayerBegin(ByRef nLayer As Short)
		PrintLine(3, "  0")
		PrintLine(3, "TABLE")
		PrintLine(3, "  2")
		PrintLine(3, "LAYER")
		PrintLine(3, " 70")
		PrintLine(3, nLayer)
	End Sub

	''' <summary>
	''' Each layer record sets flags 0, colour number iColor (code 62) and linetype CONTINUOUS (code
	''' 6). The name is read back by DxfFind2 through code 2.
	''' </summary>
	Public Sub DxfLayer(ByRef Layer As String, ByRef iColor As Short)
		PrintLine(3, "  0")
		PrintLine(3, "LAYER")
		PrintLine(3, "  2")
		PrintLine(3, Layer)
		PrintLine(3, " 70")
		PrintLine(3, "  0")
		PrintLine(3, " 62")
		PrintLine(3, iColor)
		PrintLine(3, "  6")
		PrintLine(3, "CONTINUOUS")
	End Sub
	''' <summary>
	''' Writes a LINE with start point codes 10/20/30 and end point codes 11/21/31, the same codes
	''' Dxf_ReadLine reads back.
	''' </summary>
	Public Sub DxfLine(ByRef Layer As String, ByRef x0 As Double, ByRef y0 As Double, ByRef z0 As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double)
		PrintLine(3, "  0")
		PrintLine(3, "LINE") '--Lineの文字列
		PrintLine(3, "  8") '--スタイル設定
		PrintLine(3, Layer) '--レイヤー指定子
		PrintLine(3, " 10") '--X1
		PrintLine(3, TrimLR(x0))
		PrintLine(3, " 20") '--Y1
		PrintLine(3, TrimLR(y0))
		PrintLine(3, " 30") '--Z1
		PrintLine(3, TrimLR(z0))
		PrintLine(3, " 11") '--X2
		PrintLine(3, TrimLR(x1))
		PrintLine(3, " 21") '--Y2
		PrintLine(3, TrimLR(y1))
		PrintLine(3, " 31") '--Z2
		PrintLine(3, TrimLR(z1))
	End Sub
	''' <summary>
	''' Writes a POINT with coordinates only, using codes 10/20/30.
	''' </summary>
	Public Sub DxfPoint(ByRef Layer As String, ByRef x0 As Double, ByRef y0 As Double, ByRef z0 As Double)
		PrintLine(3, "  0")
		PrintLine(3, "POINT") '--pointの文字列
		PrintLine(3, "  8") '--スタイル設定
		PrintLine(3, Layer) '--レイヤー指定子
		PrintLine(3, " 10") '--X1
		PrintLine(3, TrimLR(x0))
		PrintLine(3, " 20") '--Y1
		PrintLine(3, TrimLR(y0))
		PrintLine(3, " 30") '--Z1
		PrintLine(3, TrimLR(z0))
	End Sub

	''' <summary>
	''' Writes a 3DFACE whose four corners use codes 10 to 13 for X, 20 to 23 for Y and 30 to 33 for
	''' Z, in the order given.
	''' </summary>
	Public Sub Dxf3Dface(ByRef Layer As String, ByRef x0 As Double, ByRef y0 As Double, ByRef z0 As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef z2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef z3 As Double)
		PrintLine(3, "  0")
		PrintLine(3, "3DFACE") '--3DFACEの文字列
		PrintLine(3, "  8") '--スタイル設定
		PrintLine(3, Layer) '--レイヤー指定子
		PrintLine(3, " 10") '--Xa
		PrintLine(3, TrimLR(x0))
		PrintLine(3, " 20") '--Ya
		PrintLine(3, TrimLR(y0))
		PrintLine(3, " 30") '--Za
		PrintLine(3, TrimLR(z0))
		PrintLine(3, " 11") '--Xb
		PrintLine(3, TrimLR(x1))
		PrintLine(3, " 21") '--Yb
		PrintLine(3, TrimLR(y1))
		PrintLine(3, " 31") '--Zb
		PrintLine(3, TrimLR(z1))
		PrintLine(3, " 12") '--Xc
		PrintLine(3, TrimLR(x2))
		PrintLine(3, " 22") '--Yc
		PrintLine(3, TrimLR(y2))
		PrintLine(3, " 32") '--Zc
		PrintLine(3, TrimLR(z2))
		PrintLine(3, " 13") '--Xd
		PrintLine(3, TrimLR(x3))
		PrintLine(3, " 23") '--Yd
		PrintLine(3, TrimLR(y3))
		PrintLine(3, " 33") '--Zd
		PrintLine(3, TrimLR(z3))
	End Sub
End Module
