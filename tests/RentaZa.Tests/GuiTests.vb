Imports RentaZa.GUI

Public Class GuiTests
    <Fact>
    Public Sub DataGridView_SavesAndLoadsItsTextFile()
        Dim f As String = IO.Path.GetTempFileName()
        Using g As New DataGridView()
            g.Columns.Add("A", "A")
            g.Columns.Add("B", "B")
            g.Rows.Add("x", "y")
            g.Rows.Add("1", "2")
            GUISupport.SaveDataGridViewDataInFile(f, g)
        End Using
        ' The file lists "[column]" and the header texts one per line, then "[row]" and each row's
        ' cells, each cell followed by a comma; only the two added rows are written.
        Assert.Equal({"[column]", "A", "B", "[row]", "x,y,", "1,2,"}, IO.File.ReadAllLines(f))
        Dim back As New DataGridView()
        back.Columns.Add("old", "old")
        ' Loading replaces the grid's existing "old" column with the file's columns.
        GUISupport.ReadFileToDataGridView(f, back)
        Assert.Equal({"A", "B"}, back.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray())
        ' Cells come back as the text from the file.
        Assert.Equal("2", back.Rows(1).Cells(1).Value)
        IO.File.Delete(f)
    End Sub

    <Fact>
    Public Sub DataGridView_SavesNumericCells()
        Dim f As String = IO.Path.GetTempFileName()
        Using g As New DataGridView()
            g.Columns.Add("A", "A")
            g.Columns.Add("B", "B")
            g.Rows.Add(1, 25)
            GUISupport.SaveDataGridViewDataInFile(f, g)
        End Using
        ' Numbers are written as their text, the same as string cells.
        Assert.Equal({"[column]", "A", "B", "[row]", "1,25,"}, IO.File.ReadAllLines(f))
        IO.File.Delete(f)
    End Sub

    <Fact>
    Public Sub DataGridView_LoadsAFileWithoutRows()
        Dim f As String = IO.Path.GetTempFileName()
        Using g As New DataGridView()
            g.Columns.Add("A", "A")
            GUISupport.SaveDataGridViewDataInFile(f, g)
        End Using
        ' With AllowUserToAddRows off the grid has no placeholder row, so a file with columns and
        ' no rows must load to exactly zero rows.
        Dim back As New DataGridView() With {.AllowUserToAddRows = False}
        GUISupport.ReadFileToDataGridView(f, back)
        Assert.Equal("A", back.Columns(0).HeaderText)
        Assert.Equal(0, back.Rows.Count)
        IO.File.Delete(f)
    End Sub

    <Fact>
    Public Sub LoadWebImageToPictureBox_AddsHttpAndFailsQuietly()
        Dim png() As Byte
        Using b As New Bitmap(2, 2)
            Using ms As New IO.MemoryStream
                b.Save(ms, Imaging.ImageFormat.Png)
                png = ms.ToArray()
            End Using
        End Using
        ' A random port keeps runs from clashing with a port still in use.
        Dim port As Integer = New Random().Next(20000, 30000)
        Using l As New Net.HttpListener
            l.Prefixes.Add("http://localhost:" & port & "/")
            l.Start()
            ' The listener answers exactly one request with the PNG bytes.
            Dim serve = Threading.Tasks.Task.Run(Sub()
                                                     Dim c = l.GetContext()
                                                     c.Response.OutputStream.Write(png, 0, png.Length)
                                                     c.Response.Close()
                                                 End Sub)
            Dim pb As New PictureBox()
            ' With a leading space and no scheme, the address still loads the picture into the
            ' box.
            Assert.True(GUISupport.LoadWebImageToPictureBox(pb, " localhost:" & port & "/a.png"))
            Assert.Equal(New Size(2, 2), pb.Image.Size)
            ' Waiting for the serving task before the listener is disposed lets it finish closing
            ' the response.
            serve.Wait()
        End Using
        ' With the listener gone the fetch fails, and the method returns False instead of
        ' throwing.
        Assert.False(GUISupport.LoadWebImageToPictureBox(New PictureBox(), "localhost:" & port & "/a.png"))
    End Sub

    <Fact>
    Public Sub MSToString_DropsWholeDays()
        ' 3723004 ms is 1 h, 2 min, 3 s and 4 ms.
        Assert.Equal("01:02:03.004", GUISupport.MSToString(3723004))
        ' 90000000 ms is 25 hours; the whole day is dropped and 1 hour is shown.
        Assert.Equal("01:00:00.000", GUISupport.MSToString(90000000))
    End Sub

    <Fact>
    Public Sub CreateBGImageForControl_PaintsGradientAndBorder()
        Using p As New Panel With {.Size = New Size(20, 40)}
            ' The border colour is passed as an OLE colour number, and the bitmap takes the
            ' control's size.
            Using bmp As Bitmap = GUISupport.CreateBGImageForControl(p, Color.Red, Color.Blue, Drawing2D.LinearGradientMode.Vertical, ColorTranslator.ToOle(Color.Lime))
                Assert.Equal(p.Size, bmp.Size)
                ' A pixel on the left edge is the lime border, while inside, the vertical gradient
                ' runs from red at the top to blue at the bottom.
                Assert.Equal(Color.Lime.ToArgb(), bmp.GetPixel(0, 10).ToArgb())
                Assert.True(bmp.GetPixel(10, 2).R > 200)
                Assert.True(bmp.GetPixel(10, 37).B > 200)
            End Using
        End Using
        ' Without a control there is nothing to size the image from, and Nothing is returned.
        Assert.Null(GUISupport.CreateBGImageForControl(Nothing, Color.Red, Color.Blue))
    End Sub

    <Fact>
    Public Sub AppActivate_FindsThisProgramsWindowByTitleOrProcess()
        Using f As New Form With {.Text = "RentaZa Activate Test", .ShowInTaskbar = False}
            f.Show()
            ' DoEvents lets the shown form create and show its window before the search.
            Application.DoEvents()
            ' The title search ignores case and matches part of a title, from its start or from
            ' its end.
            GUISupport.AppActivate("rentaza activate")
            GUISupport.AppActivate("Activate Test")
            GUISupport.AppActivate(Process.GetCurrentProcess().Id)
            ' A title that no window has throws ArgumentException.
            Assert.Throws(Of ArgumentException)(Sub() GUISupport.AppActivate("No Such Window"))
            f.Hide()
            Application.DoEvents()
            ' Once the form is hidden the process has no window to activate, and the same call by
            ' id throws.
            Assert.Throws(Of ArgumentException)(Sub() GUISupport.AppActivate(Process.GetCurrentProcess().Id))
        End Using
    End Sub
End Class
