Imports System.Drawing.Imaging
Imports RentaZa
Imports System.Text
Imports ANSI_Editor.Bin

Namespace SystemFontsManager
Public Module SystemFontsMgr
    Public EditFontFileName As String = ""
    Public EditFontHasHeader As Boolean = True
    Public EditFontWidth As Integer = 0
    Public EditFontHeight As Integer = 0
    Public EditFontNumChars As Integer = 0
    Public EditFontData As List(Of Byte()) = New List(Of Byte())
    Public EditFontpal As System.Drawing.Imaging.ColorPalette
    Public EditFontChar As Integer = -1
    Public EditlstChars As List(Of Byte(,)) = New List(Of Byte(,))
    Public CopyCharData() As Byte = Nothing
    Public EditEncoding As Encoding

    Public Sub SaveFont(sFile As String)
        Dim bArray() As Byte
        Dim dpos As Long
        Dim toBits As Boolean = True
        Dim arraySize As Long = ((EditFontWidth + 7) \ 8) * EditFontHeight * EditFontNumChars + IIf(toBits, 6, 0)
        ReDim bArray(arraySize - 1)

        dpos = 0
        If toBits = True Then
            UpdateByteArray(bArray, ConvertWordToByteLE(EditFontWidth), dpos)
            dpos += 2

            UpdateByteArray(bArray, ConvertWordToByteLE(EditFontHeight), dpos)
            dpos += 2

            UpdateByteArray(bArray, ConvertWordToByteLE(EditFontNumChars), dpos)
            dpos += 2
        End If

        Dim curByte As Byte
        Dim nbyte As Byte
        Dim datapos As Integer
        For y = 0 To EditFontNumChars - 1
            datapos = 0
            For z = 0 To EditFontHeight - 1
                nbyte = 0
                curByte = 8
                For t = 0 To EditFontWidth - 1
                    If EditFontData(y)(datapos) = 1 Then
                        SetBit(nbyte, curByte)
                    End If
                    curByte = curByte - 1
                    If curByte = 0 Then
                        bArray(dpos) = nbyte
                        dpos += 1
                        nbyte = 0
                        curByte = 8
                    End If
                    datapos += 1
                Next
                If curByte <> 8 Then
                    bArray(dpos) = nbyte
                    dpos += 1
                End If
            Next
        Next
        IO.File.WriteAllBytes(sFile, bArray)
    End Sub
    Public Function toRGB(ByVal c As System.Drawing.Color) As Long
        Return (CLng(c.B) + (CLng(c.G) * 256& + CLng(c.R) * CLng(65536)))
    End Function
    Public Function toChar(ByVal val As Integer) As String
        If val >= 0 And val <= 255 Then
            Return EditEncoding.GetString(New Byte() {CByte(val)})
        Else
            Return ChrW(val)
        End If
    End Function

    Private Sub DisposeChildControls(ctl As Control)
        Do While ctl.Controls.Count > 0
            Dim c As Control = ctl.Controls(0)
            DisposeChildControls(c)
            Dim img As Image = Nothing
            If TypeOf c Is PictureBox AndAlso c.Name.StartsWith("b_") Then img = DirectCast(c, PictureBox).Image
            Dim fnt As Font = Nothing
            If TypeOf c Is Label AndAlso c.Name.StartsWith("l_") Then fnt = c.Font
            c.Dispose()
            If img IsNot Nothing Then img.Dispose()
            If fnt IsNot Nothing Then fnt.Dispose()
        Loop
    End Sub

    Public Sub ProcessPreview(ByRef pan As Panel, f As String, forec As String, backc As String)
        'Classic BBS Font Characters Viewer 

        EditFontData.Clear()
        CopyCharData = Nothing
        Dim pal As Imaging.ColorPalette
        Dim cWhite As Color
        Dim cBlack As Color
        Dim whiteColor As Byte        'Do Not Edit these colors
        Dim blackColor As Byte         'Do Not Edit these colors


        EditFontNumChars = 0
        EditFontHeight = 0
        EditFontWidth = 0
        pan.SuspendLayout()
        DisposeChildControls(pan)
        pan.Controls.Clear()

        If IO.File.Exists(f) Then
            Dim sysFont As New BinFileReader(f)
            Dim lstChars As List(Of Byte(,)) = New List(Of Byte(,))
            If Not isHex(forec) Or forec.Length <> 6 Then forec = "AAAAAA"
            If Not isHex(backc) Or backc.Length <> 6 Then backc = "000000"
            cWhite = Color.FromArgb(255, "&h" & forec.ToString.Substring(0, 2), "&h" & forec.Substring(2, 2), "&h" & forec.Substring(4, 2))
            cBlack = Color.FromArgb(255, "&h" & backc.ToString.Substring(0, 2), "&h" & backc.Substring(2, 2), "&h" & backc.Substring(4, 2))

            Dim bfont As New Bitmap(1, 1, Imaging.PixelFormat.Format4bppIndexed)
            pal = bfont.Palette
            bfont.Dispose()
            whiteColor = 0
            blackColor = 1
            pal.Entries(whiteColor) = cWhite
            pal.Entries(blackColor) = cBlack
            EditFontpal = pal

            Dim fntWidth As Integer = 0
            Dim fntHeight As Integer = 0
            Dim fntNumChars As Integer = 0
            Dim fntHasHeader As Boolean = False
            If sysFont.ReadFile(-1) Then
                Try
                    fntWidth = sysFont.ReadWordLE()
                    fntHeight = sysFont.ReadWordLE()
                    fntNumChars = sysFont.ReadWordLE()
                    If fntWidth < 4 Or fntWidth > 32 Then fntHasHeader = True
                    If fntHeight < 4 Or fntHeight > 64 Then fntHasHeader = True
                    If fntNumChars < 64 Or fntNumChars > 65000 Then fntHasHeader = True
                    If Not fntHasHeader Then
                        Dim arraySize As Long = (((fntWidth + 7) \ 8) * fntHeight * fntNumChars) + 6
                        If arraySize > sysFont.Length Then
                            fntHasHeader = True
                        End If
                    End If
                Catch ex As Exception
                    fntHasHeader = True
                End Try
                If fntHasHeader Then
                    fntWidth = 0
                    fntHeight = 0
                    fntNumChars = 0
                End If
                EditFontWidth = fntWidth
                EditFontHeight = fntHeight
                EditFontNumChars = fntNumChars
                EditFontHasHeader = Not fntHasHeader
                For x As Integer = 0 To fntNumChars - 1
                    Dim arr(fntHeight - 1, ((fntWidth + 7) \ 8) - 1) As Byte
                    For y As Integer = 0 To fntHeight - 1
                        For z As Integer = 0 To ((fntWidth + 7) \ 8) - 1
                            arr(y, z) = sysFont.ReadByte
                        Next
                    Next
                    lstChars.Add(arr)

                Next
            End If
            EditlstChars = lstChars

            Dim posX As Integer = 0
            Dim posY As Integer = 0
            Dim blkX As Integer = System.Math.Max(30, fntWidth + 4)
            Dim blkY As Integer = fntHeight + 4 + 16

            For x As Integer = 0 To lstChars.Count - 1

                'display block data
                Dim p As New Panel
                p.Name = "P_" & x
                p.BorderStyle = BorderStyle.FixedSingle
                p.Size = New Point(blkX, blkY)
                p.Padding = New Padding(0)
                p.Margin = New Padding(0)
                Dim l As New Label
                l.Name = "l_" & x
                p.Controls.Add(l)
                l.AutoSize = False
                l.TextAlign = ContentAlignment.BottomCenter
                l.UseCompatibleTextRendering = True
                l.Font = New Font("Arial Narrow", 10, Drawing.FontStyle.Regular, GraphicsUnit.Pixel)
                l.ForeColor = Color.Yellow
                l.BackColor = Color.Black
                l.Size = New Point(blkX - 2, 14)
                l.Location = New Point(0, 0)
                l.Padding = New Padding(0)
                l.Margin = New Padding(0)
                l.Text = x
                l.Tag = x
                l.Cursor = Cursors.Hand
                AddHandler l.Click, AddressOf EditCharacter
                Try
                    DirectCast(pan.FindForm, CharSetsManager).ToolTip1.SetToolTip(l, "Edit Character " + x.ToString + " (" + toChar(x) + ")")
                Catch ex As Exception
                End Try

                Dim b As New PictureBox
                b.Name = "b_" & x
                p.Controls.Add(b)
                b.Padding = New Padding(0)
                b.Margin = New Padding(0)
                b.Size = New Point(blkX - 2 + 4, fntHeight + 4)
                b.Location = New Point(0, 14)
                b.BackColor = cBlack
                b.SizeMode = PictureBoxSizeMode.CenterImage
                b.Tag = x
                b.Cursor = Cursors.Hand
                AddHandler b.Click, AddressOf EditCharacter
                Try
                    DirectCast(pan.FindForm, CharSetsManager).ToolTip1.SetToolTip(b, "Edit Character " + x.ToString + " (" + toChar(x) + ")")
                Catch ex As Exception
                End Try


                Dim bmap As New Bitmap(fntWidth, fntHeight, Imaging.PixelFormat.Format4bppIndexed)
                bmap.Palette = pal
                Dim bmpdata As Imaging.BitmapData = bmap.LockBits(New Rectangle(0, 0, bmap.Width, bmap.Height), Imaging.ImageLockMode.ReadWrite, bmap.PixelFormat)
                Dim scan0 As IntPtr = bmpdata.Scan0
                Dim numBytes As Integer = bmpdata.Stride * bmap.Height
                Dim alignedData(numBytes) As Byte
                Runtime.InteropServices.Marshal.Copy(scan0, alignedData, 0, numBytes)

                Dim p32Bit As Long = 0
                Dim i4Bit As Integer = 0
                Dim d4Bit As Integer = 0
                Dim nbyte As Byte
                Dim curByte As Byte
                Dim indexPixel As Byte = 0

                'keep all the font characters as a single byte array to speed up the font preview list
                Dim nFont((fntHeight * fntWidth) - 1) As Byte
                Dim nfntpos As Integer = 0

                For ny As Integer = 0 To fntHeight - 1
                    For nx As Integer = 0 To fntWidth - 1
                        i4Bit = System.Math.Floor((ny * bmpdata.Stride) + (nx / 2))
                        d4Bit = System.Math.Floor(nx / 8)
                        curByte = 8 - (nx - (d4Bit * 8))

                        nbyte = alignedData(i4Bit)
                        indexPixel = 0

                        If (nx Mod 2) <> 0 Then
                            'copy last 4 bits to first 4 bit
                            indexPixel = IIf(ExamineBit(lstChars(x)(ny, d4Bit), curByte), 1, 0)
                            alignedData(i4Bit) = (nbyte - (nbyte << 4 >> 4)) + IIf(indexPixel = 1, whiteColor, blackColor)
                        Else
                            indexPixel = IIf(ExamineBit(lstChars(x)(ny, d4Bit), curByte), 1, 0)
                            alignedData(i4Bit) = nbyte - (nbyte >> 4 << 4) + (IIf(indexPixel = 1, whiteColor, blackColor) * 16)
                        End If

                        nFont(nfntpos) = indexPixel
                        nfntpos += 1

                    Next
                Next

                EditFontData.Add(nFont)

                Runtime.InteropServices.Marshal.Copy(alignedData, 0, scan0, numBytes)
                bmap.UnlockBits(bmpdata)
                bmpdata = Nothing
                alignedData = Nothing
                b.Image = bmap

                pan.Controls.Add(p)
                p.Location = New Point(posX, posY)

                If posX + blkX > pan.Width - blkX - SystemInformation.VerticalScrollBarWidth Then
                    posY += blkY
                    posX = 0
                Else
                    posX += blkX
                End If

            Next
        End If

        pan.ResumeLayout()
        pan.Invalidate()
    End Sub


    Public Sub RedrawCharacter(CharNum As Integer, pan As Panel)


        Dim whiteColor As Byte        'Do Not Edit these colors
        Dim blackColor As Byte         'Do Not Edit these colors

        Dim b As PictureBox = InterfaceRoutines.ControlByName("b_" & CharNum, pan, 3)

        Dim bmap As New Bitmap(EditFontWidth, EditFontHeight, Imaging.PixelFormat.Format4bppIndexed)
        bmap.Palette = EditFontpal
        Dim bmpdata As Imaging.BitmapData = bmap.LockBits(New Rectangle(0, 0, bmap.Width, bmap.Height), Imaging.ImageLockMode.ReadWrite, bmap.PixelFormat)
        Dim scan0 As IntPtr = bmpdata.Scan0
        Dim numBytes As Integer = bmpdata.Stride * bmap.Height
        Dim alignedData(numBytes) As Byte
        Runtime.InteropServices.Marshal.Copy(scan0, alignedData, 0, numBytes)

        Dim p32Bit As Long = 0
        Dim i4Bit As Integer = 0
        Dim d4Bit As Integer = 0
        Dim nbyte As Byte
        Dim curByte As Byte
        Dim indexPixel As Byte = 0

        whiteColor = 0
        blackColor = 1
        Dim nfntpos As Integer = 0


        For ny As Integer = 0 To EditFontHeight - 1
            For nx As Integer = 0 To EditFontWidth - 1
                i4Bit = System.Math.Floor((ny * bmpdata.Stride) + (nx / 2))
                d4Bit = System.Math.Floor(nx / 8)
                curByte = 8 - (nx - (d4Bit * 8))

                nbyte = alignedData(i4Bit)
                indexPixel = EditFontData(CharNum)(nfntpos)

                If (nx Mod 2) <> 0 Then
                    'copy last 4 bits to first 4 bit
                    alignedData(i4Bit) = (nbyte - (nbyte << 4 >> 4)) + IIf(indexPixel = 1, whiteColor, blackColor)
                Else
                    alignedData(i4Bit) = nbyte - (nbyte >> 4 << 4) + (IIf(indexPixel = 1, whiteColor, blackColor) * 16)
                End If

                nfntpos = nfntpos + 1

            Next
        Next


        Runtime.InteropServices.Marshal.Copy(alignedData, 0, scan0, numBytes)
        bmap.UnlockBits(bmpdata)
        bmpdata = Nothing
        alignedData = Nothing
        Dim oldImage As Image = b.Image
        b.Image = bmap
        If oldImage IsNot Nothing Then oldImage.Dispose()

    End Sub

    Public Sub CreateEmptyFont(w As Integer, h As Integer, num As Integer, fntfile As String)

        Dim bArray() As Byte
        Dim dpos As Long
        Dim arraySize As Long = ((w / 8) * h * num) + 6
        ReDim bArray(arraySize - 1)

        dpos = 0

        UpdateByteArray(bArray, ConvertWordToByteLE(w), dpos)
        dpos += 2

        UpdateByteArray(bArray, ConvertWordToByteLE(h), dpos)
        dpos += 2

        UpdateByteArray(bArray, ConvertWordToByteLE(num), dpos)
        dpos += 2


        Try
            IO.File.WriteAllBytes(fntfile, bArray)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub EditCharacter(sender As Object, e As EventArgs)

        Dim p As Panel = sender.parent
        EditFontChar = sender.Tag
        Dim ec As New EditChar

        If ec.ShowDialog = Windows.Forms.DialogResult.OK Then
            EditFontData(EditFontChar) = ec.FntCharEditor1.CharacterData
            RedrawCharacter(EditFontChar, p)
        End If
        ec.Dispose()


    End Sub
End Module
End Namespace
