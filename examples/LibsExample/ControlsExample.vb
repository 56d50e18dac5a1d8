Imports TorvoNor
Imports NorviVio

''' <summary>
''' TorvoNor and NorviVio controls that no program of the suite places: LabeledButtonTextBox,
''' LabeledText, OutputFile, InputOutputDirectory, EnumDropDownBox, XPTabPage, ColorPicker and
''' NorviVio's RTFEditor (the editor has its own). They are put on a form and used as code would.
''' </summary>
Module ControlsExample
    ''' <summary>
    ''' Builds each control with the properties code would set, shows them together on one form and
    ''' prints what each reports, then drives the rich text editor through its own menu.
    ''' </summary>
    Sub Run()
        Dim lbt As New LabeledButtonTextBox With {.Left = 80, .Top = 10, .Width = 120, .LabelText = "Path:", .buttonText = "...", .drawButton = True}
        Dim lt As New LabeledText With {.Left = 10, .Top = 40, .LabelText = "Title", .Text = "Sunset"}
        Dim outFile As New OutputFile With {.Left = 80, .Top = 100, .Width = 120}
        Dim dir As New InputOutputDirectory With {.Left = 80, .Top = 130, .Width = 120, .RootFolder = "Desktop"}
        ' EnumDropDownBox takes its enum by name as text; its items are that enum's member names.
        Dim styles As New EnumDropDownBox With {.Left = 10, .Top = 160, .EnumType = "ButtonStyles"}
        Dim tabs As New TabControl With {.Left = 300, .Top = 10, .Size = New Size(150, 100)}
        tabs.TabPages.Add(New XPTabPage With {.Text = "XP page"})
        Dim picker As New ColorPicker With {.Top = 200}
        AddHandler lbt.LabeledButtonClick, Sub() Console.WriteLine("LabeledButtonTextBox: button clicked")

        Using f As New Form With {.Size = New Size(700, 560)}
            f.Controls.AddRange(New Control() {lbt, lt, outFile, dir, styles, tabs, picker})
            f.Show()
            f.Controls.OfType(Of Button)().First(Function(b) b.Text = "...").PerformClick()
            Console.WriteLine("LabeledText: ""{0}"" labelled ""{1}""", lt.Text, lt.LabelText)
            Console.WriteLine("OutputFile: 1536 bytes = {0}", OutputFile.FormatFileSize(1536))
            Console.WriteLine("InputOutputDirectory: root folder {0}", dir.RootFolder)
            ' Index 4 selects the fifth name. The print below shows all names, the selected text
            ' and the value GetSelectedEnumValue returns for it.
            styles.SelectedIndex = 4
            Console.WriteLine("EnumDropDownBox: {0}; item 4 = {1} ({2})", String.Join(",", styles.Items.Cast(Of String)()), styles.Text, styles.GetSelectedEnumValue())
            ' Rendering the tab control into a bitmap of its own size runs the page's painting
            ' code.
            Using bmp As New Bitmap(tabs.Width, tabs.Height)
                tabs.DrawToBitmap(bmp, New Rectangle(Point.Empty, tabs.Size))
                Console.WriteLine("XPTabPage painted: {0}", bmp.Size)
            End Using
            ' The H/S/L properties are read back after Color is set and printed with 0, 2 and 2
            ' decimals.
            picker.Color = Color.FromArgb(20, 40, 100)
            Console.WriteLine("ColorPicker: {0} shows H/S/L {1:0}/{2:0.00}/{3:0.00}", picker.Color, picker.Hue, picker.Saturation, picker.Lightness)
        End Using

        ' The RTF file goes to the temp folder and is deleted once the editor is disposed.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "LibsExample.rtf")
        Using ed As New RTFEditor
            ed.Show()
            ' Find with True also searches nested controls; if no control named "rt" exists,
            ' indexing element 0 throws.
            Dim rt As RichTextBox = CType(ed.Controls.Find("rt", True)(0), RichTextBox)
            rt.Text = "Bold start"
            ' Selects the first four characters, "Bold", so the Bold menu item applies only to
            ' that word.
            rt.Select(0, 4)
            Dim menu As MenuStrip = ed.Controls.OfType(Of MenuStrip)().First()
            ' Menu items are found by name: first the Format menu on the strip, then Bold inside
            ' its drop-down.
            Dim format As ToolStripMenuItem = CType(menu.Items.Find("FormatToolStripMenuItem", False)(0), ToolStripMenuItem)
            format.DropDownItems.Find("BoldToolStripMenuItem", False)(0).PerformClick()
            ' SaveFile given only a path writes RTF, and the file's size is printed afterwards.
            rt.SaveFile(file)
            Console.WriteLine("RTFEditor: ""{0}"" bold {1}, saved {2} bytes of RTF", rt.SelectedText, rt.SelectionFont.Bold, New IO.FileInfo(file).Length)
        End Using
        IO.File.Delete(file)
    End Sub
End Module
