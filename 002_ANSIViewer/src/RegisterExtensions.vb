' Lets the user pick which file extensions the viewer should open, and writes those choices into
' the current user's registry hive. The constructor builds one checkbox per supported extension
' from the extension table, and ticks those whose class key already names the viewer's ProgID. The
' filter buttons then show one category of checkboxes at a time. On OK, the viewer's own ProgID
' and open command are written first; each ticked extension is then pointed at that ProgID, and
' each unticked one has the ProgID removed from its Open With list. The form also clips itself to
' a rounded rectangle and paints a gradient border along the same outline.
Imports Microsoft.Win32

Public Class RegisterExtensions

    ''' <summary>
    ''' Read as a Hashtable throughout: keys are extension strings with their leading dot, and
    ''' values are FileTyp members.
    ''' </summary>
    Public oExclExt As Object = New ExclExt
    ''' <summary>
    ''' ProgID written as the default value of each claimed extension key, and used as the name of
    ''' the class key that carries the icon and the open command.
    ''' </summary>
    Public sTypeName As String = "ATEViewer"

    Private OnColor As Color = Color.FromArgb(255, 192, 255, 192)
    Private OffColor As Color = Color.FromArgb(255, 255, 164, 164)
    Private OnFont As Font = New Font("Segoe UI", 8, FontStyle.Bold, GraphicsUnit.Point)
    Private OffFont As Font = New Font("Segoe UI", 8, FontStyle.Regular, GraphicsUnit.Point)

    ''' <summary>
    ''' The six filter buttons; dictOn and dictOff keep each button's highlighted and dimmed
    ''' pictures, taken from its designer Image and BackgroundImage in the constructor.
    ''' </summary>
    Private lstBtns As New List(Of Button)
    Private dictOn As New Dictionary(Of Button, Image)
    Private dictOff As New Dictionary(Of Button, Image)

    ''' <summary>
    ''' True only when HKCU Software\Classes\&lt;ext&gt; exists and its default value equals
    ''' sTypeName; a missing key or a different handler gives False. The key is opened read-only.
    ''' </summary>
    Public Function isExtRegistered(ByVal sExt As String) As Boolean

        isExtRegistered = False
        Dim RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\\Classes\\" & sExt, False)
        If RegKey IsNot Nothing Then
            Dim val As Object = RegKey.GetValue(Nothing, "")
            If val = sTypeName Then isExtRegistered = True
            RegKey.Close()
        End If

    End Function

    Public Sub RegisterExtension(ByVal sExt As String, ByVal ft As FileTyp)

        Dim oRegKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\\Classes\\" & sExt, True)
        ' A missing class key is created with write access to its subtree so the default value can
        ' be set.
        If oRegKey Is Nothing Then
            oRegKey = Registry.CurrentUser.CreateSubKey("Software\\Classes\\" & sExt, RegistryKeyPermissionCheck.ReadWriteSubTree)
        End If
        oRegKey.SetValue(Nothing, sTypeName)
        oRegKey.Close()

        Dim sSubKey As String = "Software\\Microsoft\\Windows\\CurrentVersion\\Explorer\\FileExts\\" & sExt & "\\OpenWithProgids"
        ' GetRegistryKey creates any missing part of the FileExts path, so this key normally
        ' exists; it is closed at once because the value is written through Registry.SetValue by
        ' full name.
        oRegKey = GetRegistryKey(sSubKey)
        If oRegKey IsNot Nothing Then
            oRegKey.Close()
            ' Registry.SetValue takes the full key name including its root. An empty value named
            ' after the ProgID is how OpenWithProgids lists a handler; it is written as binary,
            ' the kind Mono's registry can hold (it has no REG_NONE).
            Registry.SetValue(("HKEY_CURRENT_USER\\" & sSubKey).Replace("\\", "\"), sTypeName, New Byte() {}, RegistryValueKind.Binary)
        End If

        'Delete UserChoice so that control Panel defaults is not over-riding the app registration
        oRegKey = GetRegistryKey("Software\\Microsoft\\Windows\\CurrentVersion\\Explorer\\FileExts\\" & sExt)
        If oRegKey IsNot Nothing Then
            ' The False argument means a missing UserChoice subkey is not an error.
            oRegKey.DeleteSubKeyTree("UserChoice", False)
            oRegKey.Close()
        End If

        ' Also clears the OpenWithList subtree, again tolerating its absence.
        Registry.CurrentUser.DeleteSubKeyTree("Software\\Microsoft\\Windows\\CurrentVersion\\Explorer\\FileExts\\" & sExt & "\\OpenWithList", False)

    End Sub

    ''' <summary>
    ''' Builds the ProgID class key: DefaultIcon pointing at the executable's first icon (",0"), a
    ''' shell key whose default verb is open, and shell\open\command launching the executable with
    ''' the file path passed as a quoted %1. The same command is also written under
    ''' Software\Classes\Applications\&lt;exe name&gt;. The executable path is App_Path combined
    ''' with the file name of the assembly's CodeBase.
    ''' </summary>
    Public Sub RegisterATEViewer()

        Dim oRegKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\\Classes\\" & sTypeName, True)
        If oRegKey Is Nothing Then oRegKey = Registry.CurrentUser.CreateSubKey("Software\\Classes\\" & sTypeName, RegistryKeyPermissionCheck.ReadWriteSubTree)

        Dim oRK2 As Microsoft.Win32.RegistryKey = oRegKey.OpenSubKey("DefaultIcon", True)
        If oRK2 Is Nothing Then oRK2 = oRegKey.CreateSubKey("DefaultIcon", RegistryKeyPermissionCheck.ReadWriteSubTree)
        oRK2.SetValue(Nothing, System.IO.Path.Combine(App_Path(), System.IO.Path.GetFileName(executing_assembly.GetName(False).CodeBase)).Replace("\", "\\") & ",0")
        oRegKey.Close()
        oRK2.Close()

        ' GetRegistryKey creates shell and shell\open along the way, which is why the two plain
        ' OpenSubKey calls below can rely on those keys existing; calling them before this line
        ' could return Nothing.
        oRegKey = GetRegistryKey("Software\\Classes\\" & sTypeName & "\\shell\\open\\command")
        oRK2 = Registry.CurrentUser.OpenSubKey("Software\\Classes\\" & sTypeName & "\\shell", True)
        oRK2.SetValue(Nothing, "open")
        oRK2.Close()
        oRK2 = Registry.CurrentUser.OpenSubKey("Software\\Classes\\" & sTypeName & "\\shell\\open", True)
        oRK2.SetValue(Nothing, "&Open")
        oRK2.Close()
        ' The command takes the form "<folder>\<exe>" "%1", so paths with spaces reach the program
        ' as one argument.
        oRegKey.SetValue(Nothing, """" & System.IO.Path.Combine(App_Path(), System.IO.Path.GetFileName(executing_assembly.GetName(False).CodeBase)).Replace("\\", "\") & """ ""%1""")
        oRegKey.Close()

        oRegKey = GetRegistryKey("Software\\Classes\\Applications\\" & System.IO.Path.GetFileName(executing_assembly.GetName(False).CodeBase) & "\\shell\\open\\command")
        If oRegKey IsNot Nothing Then
            oRegKey.SetValue(Nothing, """" & System.IO.Path.Combine(App_Path(), System.IO.Path.GetFileName(executing_assembly.GetName(False).CodeBase)).Replace("\\", "\") & """ ""%1""")
            oRegKey.Close()
        End If

    End Sub

    ''' <summary>
    ''' Opens a writable HKCU key, first creating it and every missing ancestor if it does not open.
    ''' The path is split on the two-character separator "\\" (VB strings have no escapes), and
    ''' prefixes of growing length are opened or created in turn: for "A\\B\\C" it tries "A", then
    ''' "A\\B", then "A\\B\\C". Each intermediate key is closed, then the full path is reopened
    ''' writable. The caller owns the returned key and must close it.
    ''' </summary>
    Function GetRegistryKey(ByVal sKey As String) As Microsoft.Win32.RegistryKey

        Dim aKeys() As String = Split(sKey, "\\")
        Dim sCheck() As String
        Dim oRegKey As RegistryKey = Registry.CurrentUser.OpenSubKey(sKey, True)
        If oRegKey Is Nothing Then
            For n = 0 To aKeys.Length - 1
                ReDim sCheck(n)
                ' Copies the first n+1 path parts into sCheck so that Join rebuilds the prefix
                ' ending at part n.
                Array.ConstrainedCopy(aKeys, 0, sCheck, 0, sCheck.Length)
                sKey = Join(sCheck, "\\")
                oRegKey = Registry.CurrentUser.OpenSubKey(sKey, True)
                If oRegKey Is Nothing Then
                    oRegKey = Registry.CurrentUser.CreateSubKey(sKey)
                    If oRegKey IsNot Nothing Then oRegKey.Close()
                Else
                    oRegKey.Close()
                End If
            Next
            oRegKey = Registry.CurrentUser.OpenSubKey(sKey, True)
        End If
        GetRegistryKey = oRegKey

    End Function

    ''' <summary>
    ''' Records each filter button's two pictures and then clears BackgroundImage, so the dimmed
    ''' picture is later shown through Image rather than behind it. It then adds one fixed-size
    ''' checkbox per extension to pExts, skipping Unsuported types. Each checkbox gets an 11x11
    ''' category icon as its background, and its Tag holds the FileTyp as an Integer.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        lstBtns.Add(btnFilterAudio)
        dictOn.Add(btnFilterAudio, btnFilterAudio.Image)
        dictOff.Add(btnFilterAudio, btnFilterAudio.BackgroundImage)
        btnFilterAudio.BackgroundImage = Nothing

        lstBtns.Add(btnFilterFont)
        dictOn.Add(btnFilterFont, btnFilterFont.Image)
        dictOff.Add(btnFilterFont, btnFilterFont.BackgroundImage)
        btnFilterFont.BackgroundImage = Nothing

        lstBtns.Add(btnFilterImg)
        dictOn.Add(btnFilterImg, btnFilterImg.Image)
        dictOff.Add(btnFilterImg, btnFilterImg.BackgroundImage)
        btnFilterImg.BackgroundImage = Nothing

        lstBtns.Add(btnFilterText)
        dictOn.Add(btnFilterText, btnFilterText.Image)
        dictOff.Add(btnFilterText, btnFilterText.BackgroundImage)
        btnFilterText.BackgroundImage = Nothing

        lstBtns.Add(btnFilterTrk)
        dictOn.Add(btnFilterTrk, btnFilterTrk.Image)
        dictOff.Add(btnFilterTrk, btnFilterTrk.BackgroundImage)
        btnFilterTrk.BackgroundImage = Nothing

        lstBtns.Add(btnFilterVideo)
        dictOn.Add(btnFilterVideo, btnFilterVideo.Image)
        dictOff.Add(btnFilterVideo, btnFilterVideo.BackgroundImage)
        btnFilterVideo.BackgroundImage = Nothing

        ' The array is sized to the table's count, and the keys are sorted so the checkboxes
        ' appear alphabetically.
        Dim aExclExtKeys(CType(oExclExt, Hashtable).Count - 1) As String
        Dim lstExt As FileTyp

        Dim nCount As Integer = 0

        CType(oExclExt, Hashtable).Keys.CopyTo(aExclExtKeys, 0)
        Array.Sort(aExclExtKeys)
        For Each kvp In aExclExtKeys
            lstExt = CType(oExclExt, Hashtable).Item(kvp)
            If Not lstExt = FileTyp.Unsuported Then
                nCount += 1
                Dim chk As New CheckBox
                ' The name encodes the extension with dots as underscores, e.g. ".ans" becomes
                ' "chk_ans"; btnOkay_Click reverses this by dropping the first four characters and
                ' prefixing a dot.
                chk.Name = "chk" & kvp.ToString.Replace(".", "_")
                chk.Font = OffFont
                AddHandler chk.CheckedChanged, AddressOf chkChanged
                chk.Cursor = Cursors.Hand
                ' Set after AddHandler so chkChanged fires for already registered extensions and
                ' shows them in the bold font.
                chk.Checked = isExtRegistered(kvp.ToString)
                chk.Tag = CInt(lstExt)
                chk.Text = kvp.ToString
                chk.AutoSize = False
                chk.Width = 67
                chk.BackColor = Color.White
                chk.Margin = New Padding(0, 0, 2, 0)

                chk.Padding = New Padding(2, 1, 2, 0)
                chk.Height = 20
                chk.BackgroundImageLayout = ImageLayout.None
                Select Case lstExt
                    Case FileTyp.AnsiAscii, FileTyp.XBIN
                        chk.BackgroundImage = My.Resources.icon_text11x11
                    Case FileTyp.Audio
                        chk.BackgroundImage = My.Resources.icon_audio11x11
                    Case FileTyp.BassMusic
                        chk.BackgroundImage = My.Resources.icon_trk11x11
                    Case FileTyp.Bitmap, FileTyp.OldBitmap
                        chk.BackgroundImage = My.Resources.icon_pic11x11
                    Case FileTyp.Video
                        chk.BackgroundImage = My.Resources.icon_video11x11
                    Case FileTyp.TheDrawFont, FileTyp.ATEFont
                        chk.BackgroundImage = My.Resources.icon_font11x11
                End Select

                pExts.Controls.Add(chk)
            End If
        Next

        ' The region is applied here and again on load, activation, resize and invalidation,
        ' because the outline depends on the current size.
        If Not DesignMode Then MakeFormBordersRound(GetPathPointString())

    End Sub

    ''' <summary>
    ''' Anchors Cancel 12 pixels from the bottom-right corner and OK 12 pixels to its left, wires
    ''' both click handlers, and starts with the text filter selected.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        btnOkay.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
        btnCancel.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

        If Not DesignMode Then MakeFormBordersRound(GetPathPointString())

        btnCancel.Location = New Point(Me.Width - btnCancel.Width - 12, Me.Height - btnCancel.Height - 12)
        btnOkay.Location = New Point(btnCancel.Left - btnOkay.Width - 12, Me.Height - btnOkay.Height - 12)
        btnOkay.BringToFront()
        btnCancel.BringToFront()
        AddHandler btnOkay.Click, AddressOf btnOkay_Click
        AddHandler btnCancel.Click, AddressOf btnCancel_Click

        btnFilter_Click(btnFilterText, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Sets DialogResult before the registry work, so the result is OK even when a write throws.
    ''' Failures from RegisterATEViewer and from each RegisterExtension are caught and ignored, so
    ''' the remaining extensions are still processed.
    ''' </summary>
    Public Sub btnOkay_Click(ByVal sender As Object, ByVal e As EventArgs)


        Me.DialogResult = DialogResult.OK

        Try
            RegisterATEViewer()
        Catch ex As Exception

        End Try


        For Each c In pExts.Controls
            ' Every control in pExts is cast to CheckBox, so the panel must hold only the
            ' checkboxes added in the constructor.
            Dim oChk As CheckBox = CType(c, CheckBox)
            If oChk.Checked = True Then
                Try
                    RegisterExtension("." & Strings.Right(oChk.Name, oChk.Name.Length - 4), CType(oChk.Tag, FileTyp))
                Catch ex As Exception

                End Try

            Else
                ' For an unticked extension only the ProgID's Open With entry is removed; the
                ' class key's default value is left as it is. GetRegistryKey creates the
                ' OpenWithProgids path if it is absent.
                Dim oRegKey As Microsoft.Win32.RegistryKey = GetRegistryKey("Software\\Microsoft\\Windows\\CurrentVersion\\Explorer\\FileExts\\." & Strings.Right(oChk.Name, oChk.Name.Length - 4) & "\\OpenWithProgids")
                If oRegKey IsNot Nothing Then
                    oRegKey.DeleteValue(sTypeName, False)
                    oRegKey.Close()
                End If
            End If
        Next
        Me.Close()

    End Sub

    Public Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        DrawFormBorder(e, GetPathPointString)
    End Sub

    Protected Overrides Sub OnActivated(e As EventArgs)
        MyBase.OnActivated(e)
        If Not DesignMode Then MakeFormBordersRound(GetPathPointString)
    End Sub

    ''' <summary>
    ''' Repeats the button anchoring from OnLoad after a drag-resize, reshapes the region for the
    ''' new size and repaints the border.
    ''' </summary>
    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        MyBase.OnResizeEnd(e)
        btnCancel.Location = New Point(Me.Width - btnCancel.Width - 12, Me.Height - btnCancel.Height - 12)
        btnOkay.Location = New Point(btnCancel.Left - btnOkay.Width - 12, Me.Height - btnOkay.Height - 12)
        If Not DesignMode Then MakeFormBordersRound(GetPathPointString)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnInvalidated(e As System.Windows.Forms.InvalidateEventArgs)
        MyBase.OnInvalidated(e)
        ' Skipped while the form is being disposed.
        If Not Me.Disposing AndAlso Not Me.DesignMode Then MakeFormBordersRound(GetPathPointString)
    End Sub

    ''' <summary>
    ''' Outlines a rounded rectangle the size of the form with four quarter-circle arcs of diameter
    ''' off, then flattens the path's points into "x;y|x;y|..." text. For a 400x300 form and off 30,
    ''' the right and bottom arcs start at x=370 and y=270, so each corner has a 15-pixel radius.
    ''' </summary>
    Public Function GetPathPointString(Optional ByVal off As Integer = 30) As String

        Dim x, y As Integer

        Dim gp As New Drawing2D.GraphicsPath

        x = Me.Width - off
        y = Me.Height - off

        'Start at TOP-LEFT at position (0,off) 
        gp.AddArc(0, 0, off, off, 180, 90)
        'RepeatL. inverse for the other THREE corners 
        gp.AddArc(x, 0, off, off, 270, 90)
        gp.AddArc(x, y, off, off, 0, 90)
        gp.AddArc(0, y, off, off, 90, 90)
        gp.CloseAllFigures()

        Dim sPathPt As String = ""
        For i = 0 To gp.PathPoints.Length - 1
            If Not sPathPt = "" Then sPathPt &= "|"
            sPathPt &= gp.PathPoints(i).X.ToString & ";" & gp.PathPoints(i).Y.ToString
        Next

        GetPathPointString = sPathPt

    End Function

    ''' <summary>
    ''' Does nothing while the form is minimized or maximized, so the region is only rounded in the
    ''' normal state. An empty string rebuilds the outline from the current size. If the conversion
    ''' yields Nothing, the region is left unchanged.
    ''' </summary>
    Public Sub MakeFormBordersRound(ByVal PathPoints As String)

        If Me.WindowState = FormWindowState.Minimized Or Me.WindowState = FormWindowState.Maximized Then Exit Sub

        If PathPoints = "" Then PathPoints = GetPathPointString()

        Dim gp As Drawing2D.GraphicsPath = PathPointsStringToGraphicsPath(PathPoints)
        If gp IsNot Nothing Then
            Me.Region = New Region(gp)
        End If

    End Sub

    ''' <summary>
    ''' Strokes the same outline with a 4-pixel pen drawn outside the path. The pen uses a diagonal
    ''' gradient from red at the top-left to a very dark red at the bottom-right, and its alpha
    ''' follows Opacity; for example, Opacity 0.8 gives alpha 204.
    ''' </summary>
    Public Sub DrawFormBorder(ByVal e As PaintEventArgs, ByVal PathPoints As String)

        If PathPoints = "" Then PathPoints = GetPathPointString()

        Dim gp As Drawing2D.GraphicsPath = PathPointsStringToGraphicsPath(PathPoints)
        If gp IsNot Nothing Then

            Using br As New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(Me.ClientRectangle.Width, Me.ClientRectangle.Height), Color.FromArgb(CInt(Me.Opacity * 255), 200, 0, 0), Color.FromArgb(CInt(Me.Opacity * 255), 28, 0, 0)), p As New Pen(br, 4)
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                p.Alignment = Drawing2D.PenAlignment.Outset
                e.Graphics.DrawPath(p, gp)
                p.Dispose()
                gp.Dispose()
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Dims every filter button, then highlights the clicked one with a white background and its
    ''' "on" picture. It shows only the checkboxes whose FileTyp number followed by a comma occurs
    ''' in the button's Tag text. For a Tag of "3,4,", a checkbox tagged 4 matches "4," and stays
    ''' visible.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilterImg.Click, btnFilterVideo.Click, btnFilterTrk.Click, btnFilterText.Click, btnFilterFont.Click, btnFilterAudio.Click

        For Each oBtn As Button In lstBtns
            oBtn.BackColor = Color.Transparent
            oBtn.Image = dictOff.Item(oBtn)
        Next

        CType(sender, Button).BackColor = Color.White
        CType(sender, Button).Image = CType(dictOn.Item(CType(sender, Button)), Image)

        For Each ctrl In pExts.Controls
            If InStr(CType(sender, Button).Tag.ToString, CType(ctrl, CheckBox).Tag.ToString & ",") > 0 Then
                CType(ctrl, CheckBox).Visible = True
            Else
                CType(ctrl, CheckBox).Visible = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Ticks only the checkboxes visible under the current filter; checkboxes in hidden categories
    ''' keep their state.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        For Each ctrl In pExts.Controls
            If CType(ctrl, CheckBox).Visible Then
                CType(ctrl, CheckBox).Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' A bold font marks a ticked extension, a regular font an unticked one.
    ''' </summary>
    Private Sub chkChanged(sender As Object, e As EventArgs)
        If CType(sender, CheckBox).Checked Then
            CType(sender, CheckBox).Font = OnFont
        Else
            CType(sender, CheckBox).Font = OffFont
        End If
    End Sub

End Class
