Imports System.Runtime.InteropServices
Imports ANSI_Viewer.Bin
Imports ANSI_Viewer.Fonts

Public Class FileTypeXBIN

	Structure XBINHead
		<VBFixedString(4)> Public ID As String '4
		<VBFixedString(1)> Public EOFChar As String '5
		Public Width As Short '7
		Public Height As Short '9
		Public FontSize As Byte '10
		Public Flags As Byte '11
		''' <summary>
		''' The fields keep their default values unless exactly 11 bytes are passed.
		''' </summary>
		Public Sub New(ByVal bte() As Byte)
			If bte.Length = 11 Then
				ID = BinFunctions.ByteArrayToString(BinFunctions.GetByteArraySection(bte, 0, 4))
				EOFChar = Chr(bte(4))
				Width = BinFunctions.ConvertByteArrayToShort(BinFunctions.GetByteArraySection(bte, 5, 2))
				Height = BinFunctions.ConvertByteArrayToShort(BinFunctions.GetByteArraySection(bte, 7, 2))
				FontSize = bte(9)
				Flags = bte(10)
			End If
		End Sub

	End Structure

	'Color struct
	Structure Col
		Dim R As Byte
		Dim G As Byte
		Dim B As Byte
	End Structure

	'custom palette struct
	Structure Pal
		Dim Colors() As Col
		Sub New(ByVal size As Integer)
			ReDim Colors(size - 1)
		End Sub
	End Structure

	Private _oSauce As SauceMeta = New SauceMeta
	Private _bHasSauce As Boolean = False
	Private _FileName As String = ""
	Private _Screen As ArrayList

	Public Property oSauce() As SauceMeta
		Get
			Return _oSauce
		End Get
		Set(ByVal Value As SauceMeta)
			_oSauce = Value
		End Set
	End Property

	Public Property bHasSauce() As Boolean
		Get
			Return _bHasSauce
		End Get
		Set(ByVal Value As Boolean)
			_bHasSauce = Value
		End Set
	End Property

	Public Property FileName() As String
		Get
			Return _FileName
		End Get
		Set(ByVal value As String)
			_FileName = value
		End Set
	End Property

	Public Property Screen() As ArrayList
		Get
			Return _Screen
		End Get
		Set(ByVal Value As ArrayList)
			_Screen = Value
		End Set
	End Property

	Public LinesUsed As Integer = 0
	Private _maxX As Integer = 0
	Public Property maxX() As Integer
		Get
			Return _maxX
		End Get
		Set(ByVal Value As Integer)
			_maxX = Value
		End Set
	End Property

	Public bHasCustomPal As Boolean = False
	Public CustomPal(15) As System.Drawing.Color
	Public bHasCustomFnt As Boolean = False
	Public CustomFont As FntMgr.FontImgSet

	''' <summary>
	''' Returns Nothing both for a rejected file and for a valid file without a SAUCE record. Screen
	''' is only set once the header checks pass.
	''' </summary>
	Public Function Load(ByVal sFile As String) As SauceMeta
		FileName = sFile
		If System.IO.File.Exists(sFile) Then
			Dim aXbin() As Byte = BinFunctions.ReadBinaryFile(sFile)
			'add a few leading nullbytes so Ubound(0) works fine
			Return LoadAnsi(BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, aXbin))
		Else : Return Nothing
		End If
	End Function

	Public Function Load(ByVal aFile() As Byte) As SauceMeta
		FileName = "New.ANS"
		Return LoadAnsi(BinFunctions.MergeByteArrays(BinFunctions.NullByteArray, aFile))
	End Function

	Private Function LoadAnsi(ByVal aAnsi() As Byte) As SauceMeta

		Dim oMeta As SauceMeta = Nothing
		Dim oHead As XBINHead = New XBINHead
		'custom palette
		Dim oPal As Pal = New Pal

		'current pos and posy, offset for following tests
		Dim iPosX As Integer = 0
		Dim iPosY As Integer = 0
		Dim iOffset As Long = 0


		If aAnsi.Length > 11 Then
			Dim aTest(10) As Byte
			'get header and test if correct format
			Array.ConstrainedCopy(aAnsi, 1, aTest, 0, 11)
			Try : oHead = BytesToHead(aTest)
			Catch ex As Exception : Return oMeta : End Try
			If Not oHead.ID.ToString = "XBIN" Then Return oMeta
			' Files with the 512-character flag are rejected rather than decoded.
			If (oHead.Flags And eFlags.Chars512) = eFlags.Chars512 Then Return oMeta
			If oHead.Width <= 0 Or oHead.Height <= 0 Then Return oMeta
			'every stored byte covers at most 64 cells, so larger sizes cannot be backed by the data
			If CLng(oHead.Width) * CLng(oHead.Height) > CLng(aAnsi.Length) * 64 Then Return oMeta

			'set width and points to begin of data (0 is first image byte)
			_maxX = oHead.Width
			LinesUsed = oHead.Height
			_Screen = FntMgr.CreateNewScreen(oHead.Width, oHead.Height)
			iOffset = 12

			'is a custom palette used?
			If (oHead.Flags And eFlags.Palette) = eFlags.Palette Then
				'set palette size and bites
				If aAnsi.Length < iOffset + 48 Then Return oMeta
				' The palette is always 16 colours of 3 bytes (R, G, B), which is 48 bytes.
				ReDim aTest(47)
				Array.ConstrainedCopy(aAnsi, 12, aTest, 0, 48)
				iOffset += 48
				'get palette
				Try : oPal = BytesToPal(aTest)
				Catch ex As Exception : Return oMeta : End Try
				bHasCustomPal = True
				CustomPal = PalToColors(oPal)
			End If

			'is custom font used?
			If (oHead.Flags And eFlags.Font) = eFlags.Font Then

				Dim _headSize As Integer = 8
				Dim _charHeight As Byte = oHead.FontSize
				Dim _nrChars As Integer = 256
				' This is 6 header bytes plus 256 glyphs of FontSize bytes each. For example,
				' FontSize 16 gives 4096 + 6 bytes, with the glyph rows copied in from index 6.
				ReDim aTest(_nrChars * _charHeight + 6 - 1)
				'need to redim and fake header, so FontCharSet is happy
				aTest(0) = 8
				aTest(5) = 1
				' The character height is written as a little-endian word at offset 2 of the
				' header.
				BinFunctions.WriteBytesToByteArray(aTest, BinFunctions.ConvertWordToByteLE(_charHeight), 2)

				' This checks the length before the copy, so a short font block returns early
				' instead of throwing from ConstrainedCopy.
				If aAnsi.Length < iOffset + _nrChars * _charHeight Then Return oMeta
				Array.ConstrainedCopy(aAnsi, iOffset, aTest, 6, _nrChars * _charHeight)
				bHasCustomFnt = True
				Dim fnt As New FntMgr_FontCharSet(aTest, "temp", _headSize, _charHeight, 0, 1, -1, 0, 255, "", "", "")
				CustomFont = New FntMgr.FontImgSet(fnt, False, If(bHasCustomPal, CustomPal, Nothing))
				iOffset += (_nrChars * _charHeight)

			End If

			Dim bCompress As Boolean = False
			Dim bNonBlink As Boolean = True
			' The meaning is inverted: when the NonBlink flag is set, bNonBlink is False, so
			' backgrounds 8-15 are kept as they are. Without the flag they are folded to 0-7 and
			' the fourth ScreenChar argument is True.
			If (oHead.Flags And eFlags.NonBlink) = eFlags.NonBlink Then
				bNonBlink = False
			End If
			If (oHead.Flags And eFlags.Compress) = eFlags.Compress Then
				bCompress = True
			End If
			Dim bEOI As Boolean = False 'End of image?

			Dim ccDef As Byte = 7
			Dim bte As Byte = 32 'char for screen
			Dim attDef As Byte = 0 'att for screen

			Dim iBlink As Integer = 0


			Dim att As CharAttribute = Nothing
			Dim cInfo As CompressionInfo = Nothing

			'loop as long as end of image is not reached
			While bEOI = False


				If bCompress Then
					'get compression info
					If iOffset >= aAnsi.Length Then Exit While
					' Every compressed record begins with one run byte, followed by the char
					' and/or attribute bytes that the run type requires.
					cInfo = New CompressionInfo(aAnsi(iOffset))
					iOffset += 1

					Select Case cInfo.Compression

						Case eCompressionType.NoCompression

							For i As Integer = 1 To cInfo.Repeat

								If iOffset + 1 >= aAnsi.Length Then Exit While
								'get char
								bte = aAnsi(iOffset)
								iOffset += 1

								'get att
								att = New CharAttribute(aAnsi(iOffset))
								iOffset += 1
								'set temp fcol, bcol and blink
								ccDef = att.ForeColor
								attDef = att.BackColor
								iBlink = 0
								'is blink mode disabled and backcol > 7 then set bcol = bcol -8 and use bright
								If attDef > 7 And bNonBlink Then
									attDef = attDef - 8
									iBlink = 5
								End If

								'set values
								Screen(iPosY)(iPosX) = New ScreenChar(bte, ccDef, attDef, IIf(iBlink = 5, True, False), False)

								iPosX += 1
								'end of line reached, carriage return and check EOI
								If iPosX = maxX Then
									iPosY += 1
									iPosX = 0
									Exit Select
								End If
							Next


						Case eCompressionType.AttribCompression

							If iOffset >= aAnsi.Length Then Exit While
							'get att
							att = New CharAttribute(aAnsi(iOffset))
							iOffset += 1
							'set temp fcol, bcol and blink
							ccDef = att.ForeColor
							attDef = att.BackColor
							iBlink = 0
							'is blink mode disabled and backcol > 7 then set bcol = bcol -8 and use bright
							If attDef > 7 And bNonBlink Then
								attDef = attDef - 8
								iBlink = 5
							End If

							For i As Integer = 1 To cInfo.Repeat

								If iOffset >= aAnsi.Length Then Exit While
								'get char
								bte = aAnsi(iOffset)
								iOffset += 1

								'set values
								Screen(iPosY)(iPosX) = New ScreenChar(bte, ccDef, attDef, IIf(iBlink = 5, True, False), False)

								iPosX += 1
								'end of line reached, carriage return and check EOI
								If iPosX = maxX Then
									iPosY += 1
									iPosX = 0
									Exit Select
								End If
							Next

						Case eCompressionType.CharCompression

							If iOffset >= aAnsi.Length Then Exit While
							'get char
							bte = aAnsi(iOffset)
							iOffset += 1

							For i As Integer = 1 To cInfo.Repeat

								If iOffset >= aAnsi.Length Then Exit While
								'get att
								att = New CharAttribute(aAnsi(iOffset))
								iOffset += 1
								'set temp fcol, bcol and blink
								ccDef = att.ForeColor
								attDef = att.BackColor
								iBlink = 0
								'is blink mode disabled and backcol > 7 then set bcol = bcol -8 and use bright
								If attDef > 7 And bNonBlink Then
									attDef = attDef - 8
									iBlink = 5
								End If
								Screen(iPosY)(iPosX) = New ScreenChar(bte, ccDef, attDef, IIf(iBlink = 5, True, False), False)

								iPosX += 1
								'end of line reached, carriage return and check EOI
								If iPosX = maxX Then
									iPosY += 1
									iPosX = 0
									Exit Select
								End If
							Next


						' One char and one attribute are read and then repeated across the whole
						' run.
						Case eCompressionType.CharAndAttribCompression

							If iOffset + 1 >= aAnsi.Length Then Exit While
							'get char
							bte = aAnsi(iOffset)
							iOffset += 1

							'get att
							att = New CharAttribute(aAnsi(iOffset))
							iOffset += 1
							'set temp fcol, bcol and blink
							ccDef = att.ForeColor
							attDef = att.BackColor
							iBlink = 0
							'is blink mode disabled and backcol > 7 then set bcol = bcol -8 and use bright
							If attDef > 7 And bNonBlink Then
								attDef = attDef - 8
								iBlink = 5
							End If

							For i As Integer = 1 To cInfo.Repeat

								'set values
								Screen(iPosY)(iPosX) = New ScreenChar(bte, ccDef, attDef, IIf(iBlink = 5, True, False), False)

								iPosX += 1
								'end of line reached, carriage return and check EOI
								If iPosX = maxX Then
									iPosY += 1
									iPosX = 0
									Exit For
								End If
							Next

						Case Else

					End Select

				Else

					If iOffset + 1 >= aAnsi.Length Then Exit While
					'get char
					bte = aAnsi(iOffset)
					iOffset += 1

					'get att
					att = New CharAttribute(aAnsi(iOffset))
					iOffset += 1
					'set temp fcol, bcol and blink
					ccDef = att.ForeColor
					attDef = att.BackColor
					iBlink = 0
					'is blink mode disabled and backcol > 7 then set bcol = bcol -8 and use bright
					If attDef > 7 And bNonBlink Then
						attDef = attDef - 8
						iBlink = 5
					End If
					Screen(iPosY)(iPosX) = New ScreenChar(bte, ccDef, attDef, IIf(iBlink = 5, True, False), False)

					iPosX += 1
					'end of line reached, carriage return and check EOI
					If iPosX = maxX Then
						iPosY += 1
						iPosX = 0
					End If

				End If

				' Decoding ends once Height rows are filled. If the data runs out first, the loop
				' exits and the remaining cells keep what CreateNewScreen put there.
				If iPosY = LinesUsed Then
					bEOI = True
				End If

			End While

			' A SAUCE record is only looked for when at least 128 bytes remain after the image
			' data.
			If aAnsi.Length >= iOffset + 128 Then
				Dim btTest As Integer = aAnsi(iOffset)
				Dim sTest As String = ""

				If btTest = 26 Or btTest = 83 Then
					'dos gets upset if eof is last ray of sauce
					Dim ipOffset As Integer = IIf(btTest = 83, 1, 0)

					If UBound(aAnsi) >= iOffset + 128 - ipOffset Then
						sTest = ""
						For i As Integer = 1 - ipOffset To 5 - ipOffset
							sTest &= Chr(aAnsi(iOffset + i))
						Next

						If sTest = "SAUCE" Then
							oMeta = New SauceMeta
							' This moves iOffset onto the 'S' so that GetFromByteArray starts at
							' the record.
							iOffset += 1 - ipOffset
							iOffset = oMeta.GetFromByteArray(aAnsi, iOffset)
							bHasSauce = True
						End If
					End If

				End If
			End If


			Return oMeta


		End If
		Return Nothing

	End Function

	Function BytesToPal(ByVal bte() As Byte) As Pal
		'convert a palette from bytes

		Dim pal As New Pal(16)
		'palette has allway 16 colors, each 3 bytes long (r,g,b)
		For i As Integer = 0 To 15
			pal.Colors(i).R = bte(i * 3)
			pal.Colors(i).G = bte(i * 3 + 1)
			pal.Colors(i).B = bte(i * 3 + 2)
		Next

		Return pal

	End Function

	Function BytesToHead(ByVal bte() As Byte) As XBINHead
		'convert a head from bytes

		Return New XBINHead(bte)

	End Function

	Sub Lset(ByRef Src As Object, ByRef Dst As Object)
		Dim ptr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(Src))
		Marshal.StructureToPtr(Src, ptr, False)
		Dst = Marshal.PtrToStructure(ptr, Dst.GetType())
		Marshal.FreeHGlobal(ptr)
	End Sub

	Function PalToColors(ByVal p As Pal) As Color()
		Dim c(15) As Color
		For i As Integer = 0 To p.Colors.Length - 1
			' Palette bytes (0 to 63) are scaled by 255/63. For example, 63 gives 255, and 32 gives
			' 129.52, which CInt rounds to 130. The editor's older saves wrote 64, which stays 255.
			c(i) = Color.FromArgb(255, CInt(Math.Min(255, p.Colors(i).R * 255 / 63)), CInt(Math.Min(255, p.Colors(i).G * 255 / 63)), CInt(Math.Min(255, p.Colors(i).B * 255 / 63)))
		Next
		Return c
	End Function

	Function CreateNewLine() As ScreenChar()
		' This needs maxX > 0. Each cell starts as a space with foreground 7 on background 0.
		Dim newLine(maxX - 1) As ScreenChar
		For i As Integer = 0 To maxX - 1
			newLine(i) = New ScreenChar(32, 7, 0, False, False)
			If i = maxX - 1 Then newLine(i).Update(255)
		Next
		Return newLine
	End Function

	Sub toAnsiCanvas(ByRef scr As ICanvas)
		'copy xbin to canvas
		If Not Me.Screen Is Nothing Then
			SyncLock scr
				' Layout stays suspended until the redraw is done, so the canvas is not laid out
				' while it is half filled.
				scr.SuspendControlLayout()
				scr.bHasCustomPal = Me.bHasCustomPal
				scr.CustomPal = Me.CustomPal
				scr.bHasCustomFnt = Me.bHasCustomFnt
				scr.CustomFont = Me.CustomFont
				scr.oScreen.Clear()
				scr.oScreen.Capacity = Me.Screen.Count
				scr.AnsiHeight = Me.Screen.Count
				scr.FileName = Me.FileName
				' This assumes every row of Screen holds maxX cells. The canvas rows are rebuilt
				' rather than reused.
				For y As Integer = 0 To Me.Screen.Count - 1
					'create a new line and add to ansi
					scr.oScreen.Add(CreateNewLine)
					For x As Integer = 0 To maxX - 1
						CType(scr.oScreen(y)(x), ScreenChar).Clone(CType(Me.Screen(y)(x), ScreenChar))
					Next
				Next
				scr.RedrawImage()
				scr.ResumeControlLayout()
			End SyncLock
		End If
	End Sub
#Region "Enum"
	Enum eFlags
		Palette = 1
		Font = 2
		Compress = 4
		NonBlink = 8
		Chars512 = 16
	End Enum
	Enum eCompressionType
		NoCompression = 0
		CharCompression = 1
		AttribCompression = 2
		CharAndAttribCompression = 3
	End Enum
#End Region
#Region "Classes"
	Class CompressionInfo
		Private _Compression As eCompressionType = eCompressionType.NoCompression
		Property Compression() As eCompressionType
			Get
				Return _Compression
			End Get
			Set(ByVal Value As eCompressionType)
				_Compression = Value
			End Set
		End Property

		Private _Repeat As Byte = 1
		Property Repeat() As Byte
			Get
				Return _Repeat
			End Get
			Set(ByVal Value As Byte)
				_Repeat = Value
			End Set
		End Property

		Public Sub New()
		End Sub

		''' <summary>
		''' The top two bits select the run type and the low six bits hold the count minus one, so a
		''' run covers 1 to 64 cells. For example, 0x85 (10000101) gives AttribCompression with a
		''' count of 5 + 1 = 6.
		''' </summary>
		Public Sub New(ByVal bte As Byte)
			Dim s As String = BinFunctions.ConvertInteger2Binary(bte).PadLeft(8, "0")
			Dim sType As String = Left(s, 2)
			If sType = "00" Then
				_Compression = eCompressionType.NoCompression
			ElseIf sType = "01" Then
				_Compression = eCompressionType.CharCompression
			ElseIf sType = "10" Then
				_Compression = eCompressionType.AttribCompression
			ElseIf sType = "11" Then
				_Compression = eCompressionType.CharAndAttribCompression
			End If

			_Repeat = CByte(BinFunctions.ConvertBinary2Integer(Right(s, 6)) + 1)

		End Sub

	End Class
	Class CharAttribute
		Private _ForeColor As Byte = 0
		Property ForeColor() As Byte
			Get
				Return _ForeColor
			End Get
			Set(ByVal Value As Byte)
				_ForeColor = Value
			End Set
		End Property

		Private _BackColor As Byte = 0
		Property BackColor() As Byte
			Get
				Return _BackColor
			End Get
			Set(ByVal Value As Byte)
				_BackColor = Value
			End Set
		End Property

		Public Sub New()
		End Sub

		''' <summary>
		''' The high nibble is the background and the low nibble is the foreground. For example,
		''' 0x1F gives background 1 and foreground 15.
		''' </summary>
		Public Sub New(ByVal bte As Byte)
			Dim s As String = bte.ToString("X").PadLeft(2, CChar("0"))
			_BackColor = CInt(("&H" & Left(s, 1)))
			_ForeColor = CInt(("&H" & Right(s, 1)))
		End Sub
	End Class
#End Region

End Class
''' <summary>
''' These are byte-to-byte swaps for vertical mirroring. Dictionary.Add throws on a repeated key, so
''' each key may appear only once.
''' </summary>
Public Class VerticalFlips
	Inherits Dictionary(Of Byte, Byte)
	Public Sub New()
		MyBase.New()
		Me.Add(220, 223)
		Me.Add(223, 220)
		Me.Add(209, 207)
		Me.Add(207, 209)
		Me.Add(210, 208)
		Me.Add(208, 210)
		Me.Add(202, 203)
		Me.Add(203, 202)
		Me.Add(193, 194)
		Me.Add(194, 193)
		Me.Add(192, 218)
		Me.Add(218, 192)
		Me.Add(191, 217)
		Me.Add(217, 191)
		Me.Add(213, 212)
		Me.Add(212, 213)
		Me.Add(214, 211)
		Me.Add(211, 214)
		Me.Add(201, 200)
		Me.Add(200, 201)
		Me.Add(187, 188)
		Me.Add(188, 187)
		Me.Add(183, 189)
		Me.Add(189, 183)
		Me.Add(184, 190)
		Me.Add(190, 184)
		' Some entries only go one way. For example, 96 maps to 46 but 46 maps to 39, so flipping
		' twice does not always give the original character back.
		Me.Add(96, 46)
		Me.Add(253, 111)
		Me.Add(94, 46)
		Me.Add(95, 34)
		Me.Add(47, 92)
		Me.Add(92, 47)
		Me.Add(46, 39)
		Me.Add(39, 46)
		Me.Add(44, 39)
		Me.Add(34, 44)
		Me.Add(80, 98)
		Me.Add(98, 80)
		Me.Add(52, 100)
		Me.Add(89, 100)
		Me.Add(100, 89)
		Me.Add(111, 43)
		Me.Add(110, 43)
		Me.Add(42, 44)
		Me.Add(43, 111)
	End Sub
	''' <summary>
	''' Bytes with no entry are returned unchanged.
	''' </summary>
	Public Function Flip(ByVal b As Byte) As Byte
		If Me.ContainsKey(b) Then Return Me.Item(b) Else Return b
	End Function
End Class
Public Class HorizontalFlips
	Inherits Dictionary(Of Byte, Byte)
	Public Sub New()
		MyBase.New()
		Me.Add(221, 222)
		Me.Add(222, 221)
		Me.Add(174, 175)
		Me.Add(175, 174)
		Me.Add(242, 243)
		Me.Add(243, 242)
		Me.Add(195, 180)
		Me.Add(198, 181)
		Me.Add(199, 182)
		Me.Add(204, 185)
		Me.Add(180, 195)
		Me.Add(181, 198)
		Me.Add(182, 199)
		Me.Add(185, 204)
		Me.Add(169, 170)
		Me.Add(170, 169)
		Me.Add(218, 191)
		Me.Add(191, 218)
		Me.Add(192, 217)
		Me.Add(217, 192)
		Me.Add(201, 187)
		Me.Add(187, 201)
		Me.Add(200, 188)
		Me.Add(188, 200)
		Me.Add(213, 184)
		Me.Add(184, 213)
		Me.Add(214, 183)
		Me.Add(183, 214)
		Me.Add(189, 211)
		Me.Add(211, 189)
		Me.Add(190, 212)
		Me.Add(212, 190)
		Me.Add(98, 100)
		Me.Add(100, 98)
		Me.Add(112, 113)
		Me.Add(113, 112)
		Me.Add(96, 39)
		Me.Add(39, 96)
		Me.Add(40, 41)
		Me.Add(41, 40)
		Me.Add(123, 125)
		Me.Add(125, 123)
		Me.Add(91, 93)
		Me.Add(93, 91)
		Me.Add(60, 62)
		Me.Add(62, 60)
		Me.Add(92, 47)
		Me.Add(47, 92)
		Me.Add(80, 89)
		' Some entries only go one way. For example, 52 maps to 80 but 80 maps to 89.
		Me.Add(52, 80)
		Me.Add(89, 80)
		Me.Add(111, 110)
		Me.Add(110, 111)
		Me.Add(70, 52)
	End Sub
	''' <summary>
	''' Bytes with no entry are returned unchanged.
	''' </summary>
	Public Function Flip(ByVal b As Byte) As Byte
		If Me.ContainsKey(b) Then Return Me.Item(b) Else Return b
	End Function
End Class
