' A form for editing one glyph of the font held in SystemFontsMgr: on load it themes its buttons,
' sizes itself to the current screen and loads the selected character's bytes into FntCharEditor1.
' The nine tool buttons share one click handler that calls the matching editor operation, and the
' editor's UndoReDoStacksChanged event switches the Undo and Redo buttons on or off. Copy and
' paste pass a byte array through the shared SystemFontsMgr.CopyCharData, so a copied glyph is
' still offered, with a preview, the next time the form loads. Export either saves a snapshot of
' the editor or steps SystemFontsMgr.EditFontChar through every character, saving each one, and
' then puts the original index back.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Namespace SystemFontsManager
Public Class EditChar
#Region "Declarations"
  ''' <summary>
  ''' Radio buttons kept mutually exclusive by Tool_CheckedChanged. Load fills the list in the order
  ''' pen, line, rectangle.
  ''' </summary>
  Public lstTool As New List(Of RadioButton)
  ''' <summary>
  ''' Command value for the wCmd argument of GetWindow that asks for a window's owner.
  ''' </summary>
  Const GW_OWNER = 4
  ''' <summary>
  ''' Added to the cursor position in Me_MouseMove to get the new form location, so the window keeps
  ''' its position relative to the cursor while dragged.
  ''' </summary>
  Dim mouseOffset As Point
  Dim mouseOffset2 As Point
  ''' <summary>
  ''' While True, mouse moves drag the form. Me_MouseUp clears it, and so does pressing Escape.
  ''' </summary>
  Dim bMoving As Boolean = False
  Dim bMoving2 As Boolean = False
  <DllImport("user32.dll")>
  Private Shared Function GetWindow(ByVal hwnd As IntPtr, ByVal wCmd As Integer) _
    As IntPtr
  End Function
#End Region

#Region "Form Handlers"
  ''' <summary>
  ''' The panel's MouseDown goes to the same handler as the form's, so a drag can start on either
  ''' surface.
  ''' </summary>
  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    AddHandler Me.MouseDown, AddressOf Me_MouseDown
    AddHandler pControls.MouseDown, AddressOf Me_MouseDown
  End Sub

  ''' <summary>
  ''' Runs in order: theme, register caption handlers, measure the screen, load the glyph, lay out
  ''' the panel, size the form, then show or hide the paste preview. The sizing steps read the
  ''' editor's dimensions after Reset.
  ''' </summary>
  Private Sub EditChar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Dim sHeight As Integer
    Dim x As Integer
    Dim i As Integer

    'Global Theming
    InterfaceRoutines.UpdateButton(btnCloseForm,
                                        (Color.FromArgb(255, 50, 50, 196)),
                                        (Color.FromArgb(255, 96, 96, 255)))
    InterfaceRoutines.UpdateButton(btnMinimizeForm,
                                        (Color.FromArgb(255, 50, 50, 196)),
                                        (Color.FromArgb(255, 96, 96, 255)))
    InterfaceRoutines.UpdateButton(btnFullScreen,
                                        (Color.FromArgb(255, 50, 50, 196)),
                                        (Color.FromArgb(255, 96, 96, 255)))

    ' Each themed button gets a dark and a light shade of one hue: grey for edit tools, blue for
    ' drawing tools, red, green or blue for the action buttons.
    InterfaceRoutines.UpdateButton(btnClose,
                                        (Color.FromArgb(255, 96, 20, 20)),
                                        (Color.FromArgb(255, 255, 96, 96)))
    InterfaceRoutines.UpdateButton(btnSave,
                                        (Color.FromArgb(255, 20, 96, 20)),
                                        (Color.FromArgb(255, 96, 255, 96)))

    InterfaceRoutines.UpdateButton(btnCopyChar,
                                        (Color.FromArgb(255, 20, 20, 96)),
                                        (Color.FromArgb(255, 96, 96, 255)))
    InterfaceRoutines.UpdateButton(btnPasteChar,
                                        (Color.FromArgb(255, 20, 96, 20)),
                                        (Color.FromArgb(255, 64, 164, 64)))
    InterfaceRoutines.UpdateButton(btnExportBmp,
                                        (Color.FromArgb(255, 96, 20, 20)),
                                        (Color.FromArgb(255, 164, 64, 64)))

    InterfaceRoutines.UpdateButton(btnFlipV,
                                        (Color.FromArgb(255, 64, 64, 64)),
                                        (Color.FromArgb(255, 192, 192, 192)))
    InterfaceRoutines.UpdateButton(btnFlipH,
                                        (Color.FromArgb(255, 64, 64, 64)),
                                        (Color.FromArgb(255, 192, 192, 192)))
    InterfaceRoutines.UpdateButton(btnInsCol,
                                        (Color.FromArgb(255, 64, 64, 64)),
                                        (Color.FromArgb(255, 192, 192, 192)))
    InterfaceRoutines.UpdateButton(btnDelCol,
                                        (Color.FromArgb(255, 64, 64, 64)),
                                        (Color.FromArgb(255, 192, 192, 192)))
    InterfaceRoutines.UpdateButton(btnInsRow,
                                        (Color.FromArgb(255, 64, 64, 64)),
                                        (Color.FromArgb(255, 192, 192, 192)))
    InterfaceRoutines.UpdateButton(btnDelRow,
                                        (Color.FromArgb(255, 64, 64, 64)),
                                        (Color.FromArgb(255, 192, 192, 192)))
    InterfaceRoutines.UpdateButton(btnClear,
                                        (Color.FromArgb(255, 64, 64, 64)),
                                        (Color.FromArgb(255, 192, 192, 192)))
    InterfaceRoutines.UpdateButton(btnUndo,
                                        (Color.FromArgb(255, 64, 64, 64)),
                                        (Color.FromArgb(255, 192, 192, 192)))
    InterfaceRoutines.UpdateButton(btnRedo,
                                        (Color.FromArgb(255, 64, 64, 64)),
                                        (Color.FromArgb(255, 192, 192, 192)))

    InterfaceRoutines.UpdateButton(rPenTool,
                                        (Color.FromArgb(255, 64, 64, 128)),
                                        (Color.FromArgb(255, 192, 192, 255)))
    InterfaceRoutines.UpdateButton(rLineTool,
                                        (Color.FromArgb(255, 64, 64, 128)),
                                        (Color.FromArgb(255, 192, 192, 255)))

    InterfaceRoutines.UpdateButton(rRectTool,
                                        (Color.FromArgb(255, 64, 64, 128)),
                                        (Color.FromArgb(255, 192, 192, 255)))


    ' The order here sets the order in which Tool_CheckedChanged walks the tools.
    lstTool.Add(rPenTool)
    lstTool.Add(rLineTool)
    lstTool.Add(rRectTool)
    ' Both start disabled. StackChanged enables them once the editor reports entries on its
    ' stacks.
    btnUndo.Enabled = False
    btnRedo.Enabled = False

    InterfaceRoutines.DrawForm(Me, 30)

    ' The caption buttons are raised above other controls so they stay clickable in the title
    ' strip.
    btnFullScreen.BringToFront()
    btnMinimizeForm.BringToFront()
    btnCloseForm.BringToFront()
    AddHandler Activated, AddressOf Form_Activated
    AddHandler btnFullScreen.Click, AddressOf btnFullScreen_Click
    AddHandler btnCloseForm.Click, AddressOf btnCloseForm_Click
    AddHandler btnMinimizeForm.Click, AddressOf btnMinimizeForm_Click

    ' The in-form Close button and the caption close button both end in CloseForm, so the dialog
    ' result is always Cancel.
    AddHandler btnClose.Click, AddressOf CloseForm

    'calculate form to location
    sHeight = 0
    ' Finds the screen the form is on by comparing device names. If none matches, sHeight stays 0.
    For x = 0 To System.Windows.Forms.Screen.AllScreens.Length - 1
      If System.Windows.Forms.Screen.AllScreens(x).DeviceName.ToString = Windows.Forms.Screen.FromControl(Me).DeviceName.ToString Then
        sHeight = Windows.Forms.Screen.AllScreens(x).Bounds.Height
        Exit For
      End If
    Next
    ' A MaximumSize width of 0 means no width limit. The height is held 250 px below the screen
    ' height, e.g. 1080 gives 830.
    FntCharEditor1.MaximumSize = New Point(0, sHeight - 250)
    ' EditFontChar = -1 means no character is selected. The editor is loaded only when font data
    ' exists and an index is set.
    If SystemFontsMgr.EditFontData.Count > 0 And SystemFontsMgr.EditFontChar <> -1 Then
      lblCharNum.Text = SystemFontsMgr.EditFontChar
      lblCharString.Text = SystemFontsMgr.toChar(SystemFontsMgr.EditFontChar)
      FntCharEditor1.Reset(SystemFontsMgr.EditFontWidth, SystemFontsMgr.EditFontHeight, SystemFontsMgr.EditFontData(SystemFontsMgr.EditFontChar), True)
    Else
      lblCharString.Text = ""
    End If

    ' The control panel sits 25 px to the right of the editor, whose width is fixed by the Reset
    ' above.
    pControls.Location = New Point(FntCharEditor1.Left + FntCharEditor1.Width + 25, 33)
    ' These buttons are told apart in Button_Click by their Name, so renaming a control breaks its
    ' action.
    AddHandler btnClear.Click, AddressOf Button_Click
    AddHandler btnFlipV.Click, AddressOf Button_Click
    AddHandler btnFlipH.Click, AddressOf Button_Click
    AddHandler btnInsCol.Click, AddressOf Button_Click
    AddHandler btnDelCol.Click, AddressOf Button_Click
    AddHandler btnInsRow.Click, AddressOf Button_Click
    AddHandler btnDelRow.Click, AddressOf Button_Click
    AddHandler btnUndo.Click, AddressOf Button_Click
    AddHandler btnRedo.Click, AddressOf Button_Click

    'resize form to fit
    i = FntCharEditor1.Height + FntCharEditor1.Top + 75
    ' Example: editor top 40 and height 900 give i = 1015. On a 1080 screen the limit is 880, so
    ' outY = 880 and the editor scrolls over a minimum area of 870 px height.
    Dim outY As Integer = i
    If sHeight - 200 < i Then
      outY = sHeight - 200
      FntCharEditor1.AutoScrollMinSize = New Point(FntCharEditor1.Width + 1, outY - 10)
    End If
    ' The client width runs to the panel's right edge plus a 20 px margin.
    Me.ClientSize = New Size(pControls.Location.X + pControls.Width + 20, outY)

    ' CopyCharData lives on SystemFontsMgr, so a glyph copied in an earlier session of this form
    ' is offered for paste right away.
    If SystemFontsMgr.CopyCharData IsNot Nothing Then
      btnPasteChar.Visible = True
      FntCharPreview.Visible = True
      lblCachePreview.Visible = True
      FntCharPreview.Reset(FntCharEditor1.CharacterWidth, _
                           FntCharEditor1.CharacterHeight, _
                           SystemFontsMgr.CopyCharData, _
                           True)
    Else
      btnPasteChar.Visible = False
      FntCharPreview.Visible = False
      lblCachePreview.Visible = False
    End If

  End Sub
  ''' <summary>
  ''' Closing through here always reports Cancel to a caller using ShowDialog.
  ''' </summary>
  Private Sub CloseForm(sender As System.Object, e As System.EventArgs)
    DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub
  ''' <summary>
  ''' Ctrl+C and Ctrl+V call the click handlers directly. Paste does nothing when no copy exists,
  ''' even though its button is hidden then.
  ''' </summary>
  Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
    MyBase.OnKeyDown(e)
    If e.Control AndAlso e.KeyCode = Keys.C Then
      btnCopyChar_Click(btnCopyChar, EventArgs.Empty)

    ElseIf e.Control AndAlso e.KeyCode = Keys.V Then
      btnPasteChar_Click(btnPasteChar, EventArgs.Empty)

    End If
  End Sub
  ''' <summary>
  ''' The caption buttons are placed 40, 70 and 100 px in from the right edge. While minimized, the
  ''' method stops before rebuilding the gradient background.
  ''' </summary>
  Friend Sub Form_Activated(Sender As Object, e As EventArgs)
    btnCloseForm.Location = New Point((Me.Width - 40), 10)
    btnFullScreen.Location = New Point((Me.Width - 100), 10)
    btnMinimizeForm.Location = New Point((Me.Width - 70), 10)
    If Me.WindowState = FormWindowState.Minimized Then Exit Sub
    If Me.WindowState = FormWindowState.Maximized Then
      btnFullScreen.Visible = False
    Else
      btnFullScreen.Visible = True
    End If
    Me.BackgroundImage = InterfaceRoutines.CreateBGImageForControl(Me,
                                                                   Color.FromArgb(240, 10, 10, 50),
                                                                   Color.FromArgb(240, 80, 80, 180),
                                                                   Drawing2D.LinearGradientMode.Vertical,
                                                                   0,
                                                                   1)
    Me.BackgroundImageLayout = ImageLayout.Stretch
    InterfaceRoutines.DrawForm(Me, 30)

  End Sub
  ''' <summary>
  ''' Repositions the caption buttons on every size change and clamps the height so it never drops
  ''' below MinimumSize.
  ''' </summary>
  Protected Overrides Sub OnResize(e As System.EventArgs)
    MyBase.OnResize(e)
    btnCloseForm.Location = New Point((Me.Width - 40), 10)
    btnFullScreen.Location = New Point((Me.Width - 100), 10)
    btnMinimizeForm.Location = New Point((Me.Width - 70), 10)
    If Me.Height < MinimumSize.Height Then Me.Height = MinimumSize.Height
  End Sub
  Friend Sub btnCloseForm_Click(sender As System.Object, e As System.EventArgs)
    CloseForm(sender, e)
  End Sub
  Friend Sub btnMinimizeForm_Click(sender As System.Object, e As System.EventArgs)
    Me.WindowState = FormWindowState.Minimized
  End Sub
  Friend Sub btnFullScreen_Click(sender As System.Object, e As System.EventArgs)
    Me.WindowState = FormWindowState.Maximized
    btnFullScreen.Visible = False
    InterfaceRoutines.DrawForm(Me, 30)
  End Sub
  ''' <summary>
  ''' Returns to normal size and shows the full-screen button again, raised above other controls.
  ''' </summary>
  Friend Sub btnRestore_Click(sender As System.Object, e As System.EventArgs)
    Me.WindowState = FormWindowState.Normal
    btnFullScreen.Visible = True
    btnFullScreen.BringToFront()
    InterfaceRoutines.DrawForm(Me, 30)
  End Sub
#End Region
#Region "Non-DPI Aware Moving & Closing Code"
  ''' <summary>
  ''' MousePosition is in screen coordinates. For a child control the control's location is
  ''' subtracted first, then mouseOffset is added. Example on the form: cursor (500,300) and offset
  ''' (-40,-12) move the form to (460,288).
  ''' </summary>
  Private Sub Me_MouseMove(sender As Object, e As MouseEventArgs)
    If e.Button = Windows.Forms.MouseButtons.Left And bMoving = True Then
      Dim mp = sender.MousePosition
      If Not TypeOf (sender) Is Form Then mp.Offset(0 - CType(sender, Control).Location.X, 0 - CType(sender, Control).Location.Y)
      mp.Offset(mouseOffset.X, mouseOffset.Y)
      Me.Location = mp
    End If
  End Sub
  ''' <summary>
  ''' Also serves as the MouseLeave handler, which is why e is typed As Object. It detaches all
  ''' three drag handlers from whichever control raised the event.
  ''' </summary>
  Private Sub Me_MouseUp(sender As Object, e As Object)
    If bMoving = True Then
      bMoving = False
      Me.Cursor = Cursors.Default
      If TypeOf (sender) Is Form Then
        RemoveHandler DirectCast(sender, Form).MouseMove, AddressOf Me_MouseMove
        RemoveHandler DirectCast(sender, Form).MouseLeave, AddressOf Me_MouseUp
        RemoveHandler DirectCast(sender, Form).MouseUp, AddressOf Me_MouseUp
      Else
        RemoveHandler DirectCast(sender, Control).MouseMove, AddressOf Me_MouseMove
        RemoveHandler DirectCast(sender, Control).MouseLeave, AddressOf Me_MouseUp
        RemoveHandler DirectCast(sender, Control).MouseUp, AddressOf Me_MouseUp
      End If
    End If
  End Sub

  ''' <summary>
  ''' Escape (character 27) cancels a drag. The move handler stays attached until mouse-up, but it
  ''' ignores moves once bMoving is False.
  ''' </summary>
  Private Sub meKeydown(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
    If e.KeyChar = ChrW(27) And bMoving Then
      bMoving = False
      Me.Cursor = Cursors.Default
    End If
  End Sub
#End Region
#Region "Character Editor"
  ''' <summary>
  ''' The bytes are copied, not referenced, so later edits in the editor do not change the
  ''' clipboard. The preview is drawn with the current character's width and height.
  ''' </summary>
  Private Sub btnCopyChar_Click(sender As System.Object, e As System.EventArgs) Handles btnCopyChar.Click
    ReDim SystemFontsMgr.CopyCharData(-1)
    ReDim SystemFontsMgr.CopyCharData(FntCharEditor1.CharacterData.Length - 1)
    Array.Copy(FntCharEditor1.CharacterData, SystemFontsMgr.CopyCharData, FntCharEditor1.CharacterData.Length)
    btnPasteChar.Visible = True
    FntCharPreview.Visible = True
    lblCachePreview.Visible = True
    FntCharPreview.Reset(FntCharEditor1.CharacterWidth, _
                         FntCharEditor1.CharacterHeight, _
                         SystemFontsMgr.CopyCharData, _
                         True)
  End Sub
  ''' <summary>
  ''' Only as many bytes as the current character holds are taken from the buffer, and the buffer
  ''' must be at least that long. A fresh array is passed, so edits after paste leave CopyCharData
  ''' unchanged.
  ''' </summary>
  Private Sub btnPasteChar_Click(sender As System.Object, e As System.EventArgs) Handles btnPasteChar.Click
    Dim sWidth As Integer
    Dim sHeight As Integer
    Dim sData() As Byte

    If SystemFontsMgr.CopyCharData IsNot Nothing Then
      sWidth = FntCharEditor1.CharacterWidth
      sHeight = FntCharEditor1.CharacterHeight
      ReDim sData(FntCharEditor1.CharacterData.Length - 1)
      Array.Copy(SystemFontsMgr.CopyCharData, sData, sData.Length)
      FntCharEditor1.Reset(sWidth, sHeight, sData, True)
    End If
  End Sub
  ''' <summary>
  ''' Yes saves an image of the editor control as shown. No saves one PNG per character into a
  ''' chosen folder.
  ''' </summary>
  Private Sub btnExportBmp_Click(sender As Object, e As EventArgs) Handles btnExportBmp.Click
    Dim bmpSnap As Bitmap
    Dim SaveShot As SaveFileDialog
    Dim sFile As String
    Dim sDir As FolderBrowserDialog
    Dim bmpFnt As Bitmap
    Dim sChar As Byte
    Dim loc As String
    Dim filename As String
    Dim x As Integer
    If MsgBox("Export current character only?", MsgBoxStyle.YesNo, "Export Screen Shot") = MsgBoxResult.Yes Then
      bmpSnap = New Bitmap(FntCharEditor1.Bounds.Width, FntCharEditor1.Bounds.Height)
      FntCharEditor1.DrawToBitmap(bmpSnap, New Rectangle(Point.Empty, FntCharEditor1.Size))
      SaveShot = New SaveFileDialog
      SaveShot.Filter = "Image (*.png;*.bmp;*.gif;*.jpg;*.ico;*.tif;*.wmf;*.emf)|*.png;*.bmp;*.gif;*.jpg;*.ico;*.tif;*.wmf;*.emf"
      sFile = ""
      If sFile = "" Then
        ' The default name carries the character index, e.g. index 65 gives "Char65_Snapshot.png".
        sFile = "Char" & SystemFontsMgr.EditFontChar & "_" & "Snapshot.png"
      End If
      sFile = Path.ChangeExtension(sFile, ".png")
      SaveShot.FileName = sFile

      If SaveShot.ShowDialog = Windows.Forms.DialogResult.OK Then
        ' The format is chosen by the lower-cased extension the user typed. Spellings such as
        ' ".jpeg" or ".tiff" fall to Case Else and nothing is written.
        Select Case Path.GetExtension(SaveShot.FileName).ToLower
          Case ".png"
            bmpSnap.Save(SaveShot.FileName, System.Drawing.Imaging.ImageFormat.Png)
          Case ".gif"
            bmpSnap.Save(SaveShot.FileName, System.Drawing.Imaging.ImageFormat.Gif)
          Case ".bmp"
            bmpSnap.Save(SaveShot.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
          Case ".jpg"
            bmpSnap.Save(SaveShot.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
          Case ".ico"
            ' Icons go through GlobalSupport.SaveAsIcon instead of Bitmap.Save.
            GlobalSupport.SaveAsIcon(bmpSnap, SaveShot.FileName)
          Case ".tif"
            bmpSnap.Save(SaveShot.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
          Case ".wmf"
            bmpSnap.Save(SaveShot.FileName, System.Drawing.Imaging.ImageFormat.Wmf)
          Case ".emf"
            bmpSnap.Save(SaveShot.FileName, System.Drawing.Imaging.ImageFormat.Emf)
          Case Else
            MsgBox("Error. File type not supported.", MsgBoxStyle.OkOnly, "Invalid Type")
            Exit Sub
        End Select
        MsgBox("Snapshot Saved at " & SaveShot.FileName, MsgBoxStyle.OkOnly, "Saved")
      End If
      SaveShot = Nothing
    Else
      sDir = New FolderBrowserDialog
      sDir.ShowNewFolderButton = True
      If sDir.ShowDialog = Windows.Forms.DialogResult.OK Then
        loc = sDir.SelectedPath
        sDir.Dispose()
        ' Remembers the selected character so the editor can be put back on it after the loop.
        sChar = SystemFontsMgr.EditFontChar
        bmpFnt = New Bitmap(FntCharEditor1.Bounds.Width, FntCharEditor1.Bounds.Height)
        ' One bitmap is reused and overwritten on every pass. Files are named Char_0.png up to
        ' Char_(n-1).png in the chosen folder.
        For x = 0 To SystemFontsMgr.EditFontNumChars - 1
          SystemFontsMgr.EditFontChar = x
          FntCharEditor1.Reset(SystemFontsMgr.EditFontWidth, SystemFontsMgr.EditFontHeight, SystemFontsMgr.EditFontData(SystemFontsMgr.EditFontChar), True)
          lblCharNum.Text = SystemFontsMgr.EditFontChar
          lblCharString.Text = SystemFontsMgr.toChar(SystemFontsMgr.EditFontChar)
          Me.Invalidate()
          ' Lets the editor repaint with the new glyph before DrawToBitmap captures it. Without
          ' this, each file could hold the previous character.
          Application.DoEvents()
          FntCharEditor1.DrawToBitmap(bmpFnt, New Rectangle(Point.Empty, FntCharEditor1.Size))
          filename = Path.Combine(loc, "Char_" & x & ".png")
          bmpFnt.Save(filename, ImageFormat.Png)
        Next
        bmpFnt.Dispose()
        ' Restores the shared selection and redraws, so the editor ends on the same character it
        ' started on.
        SystemFontsMgr.EditFontChar = sChar
        FntCharEditor1.Reset(SystemFontsMgr.EditFontWidth, SystemFontsMgr.EditFontHeight, SystemFontsMgr.EditFontData(SystemFontsMgr.EditFontChar), True)
        lblCharNum.Text = SystemFontsMgr.EditFontChar
        lblCharString.Text = SystemFontsMgr.toChar(SystemFontsMgr.EditFontChar)
        Me.Invalidate()
        MsgBox(SystemFontsMgr.EditFontNumChars & " Character Snapshots Saved at " & loc, MsgBoxStyle.OkOnly, "Saved")
      Else
        sDir.Dispose()
      End If
    End If
  End Sub

#Region "Char Edit Tool Buttons"
  ''' <summary>
  ''' Dispatch compares lower-cased control names, so the match ignores case. A sender whose name
  ''' matches no case does nothing.
  ''' </summary>
  Private Sub Button_Click(sender As System.Object, e As System.EventArgs)
    Select Case sender.Name.ToLower
      Case "btnClear".ToLower
        FntCharEditor1.Clear()
      Case "btnFlipV".ToLower
        FntCharEditor1.FlipVertical()
      Case "btnFlipH".ToLower
        FntCharEditor1.FlipHorizontal()
      Case "btnInsCol".ToLower
        FntCharEditor1.InsertColumn()
      Case "btnDelCol".ToLower
        FntCharEditor1.DeleteColumn()
      Case "btnInsRow".ToLower
        FntCharEditor1.InsertRow()
      Case "btnDelRow".ToLower
        FntCharEditor1.DeleteRow()
      Case "btnUndo".ToLower
        FntCharEditor1.Undo()
      Case "btnRedo".ToLower
        FntCharEditor1.Redo()
    End Select
  End Sub

  ''' <summary>
  ''' Runs after each editor change to its stacks. Each button is enabled exactly when its stack
  ''' holds at least one entry.
  ''' </summary>
  Private Sub StackChanged(sender As Object, e As EventArgs) Handles FntCharEditor1.UndoReDoStacksChanged
    If FntCharEditor1.UndoStack.Count > 0 Then
      btnUndo.Enabled = True
    Else
      btnUndo.Enabled = False
    End If
    If FntCharEditor1.RedoStack.Count > 0 Then
      btnRedo.Enabled = True
    Else
      btnRedo.Enabled = False
    End If
  End Sub
  ''' <summary>
  ''' Only a newly checked tool acts. Unchecking the others raises this event again with checked
  ''' False, which exits at once, so there is no recursion.
  ''' </summary>
  Private Sub Tool_CheckedChanged(sender As Object, e As EventArgs) Handles rPenTool.CheckedChanged, rLineTool.CheckedChanged, rRectTool.CheckedChanged
    Dim x As Integer
    If sender.checked Then
      'tool is being checked. Uncheck all others
      For x = 0 To lstTool.Count - 1

        If lstTool.Item(x).Equals(sender) Then
          lstTool.Item(x).Checked = True
          ' The tool number comes from the OrgTag of the BtnImgs object stored in the button's
          ' Tag. It is assigned only when it differs from the editor's current tool.
          If FntCharEditor1.DrawingTool <> CInt(CType(sender.tag, InterfaceRoutines.BtnImgs).OrgTag) Then FntCharEditor1.DrawingTool = CInt(CType(sender.tag, InterfaceRoutines.BtnImgs).OrgTag)
        Else
          lstTool.Item(x).Checked = False
        End If

      Next
    End If
  End Sub
#End Region

#End Region

End Class
End Namespace
