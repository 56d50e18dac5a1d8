Imports ANSIEditorInstall
Imports Microsoft.Win32

''' <summary>
''' Drives ATEInstaller as installutil does: a context holding the parameters and "assemblypath", in a
''' temporary home (XDG folders here; HOME for Mono's registry is set in Installer.runsettings).
''' </summary>
Public Class ATEInstallerTests
    Implements IDisposable

    ''' <summary>
    ''' Registry key under the current user where SavedFontsPath looks for FontsCollectionPath; its
    ''' parent tree is deleted before and after each test, so no test sees a path saved by another.
    ''' </summary>
    Const SETTINGS_KEY As String = "Software\QualaZa.com\ATE - ANSI-Text-Editor\Various"
    ''' <summary>
    ''' Menu folder, relative to XDG_DATA_HOME/applications, in which Commit is expected to write
    ''' its shortcuts.
    ''' </summary>
    Const MENU_FOLDER As String = "Programs/ATE - Ansi Text Editor"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own root; the GUID in "N"
    ''' format is 32 hex digits with no hyphens.
    ''' </summary>
    Private sRoot As String = IO.Path.Combine(IO.Path.GetTempPath, "ATEInstallerTests-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Plays the install directory: NewInstaller puts assemblypath here, so the installer's log,
    ''' the shortcut targets and the font pack all resolve inside this folder.
    ''' </summary>
    Private sApp As String = IO.Path.Combine(sRoot, "app")
    ''' <summary>
    ''' Where shortcuts should land once XDG_DATA_HOME points at sRoot/data.
    ''' </summary>
    Private sMenu As String = IO.Path.Combine(sRoot, "data", "applications", MENU_FOLDER)
    ''' <summary>
    ''' Default fonts folder the tests expect under XDG_CONFIG_HOME when no earlier path is saved.
    ''' </summary>
    Private sDefaultFonts As String = IO.Path.Combine(sRoot, "config", "app", "ANSIFonts")

    ''' <summary>
    ''' Environment variables are process-wide, so the installer under test reads these XDG folders
    ''' for as long as the process runs, until another instance sets them again.
    ''' </summary>
    Public Sub New()
        IO.Directory.CreateDirectory(sApp)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(sRoot, "config"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", IO.Path.Combine(sRoot, "data"))
        ' The False argument makes a missing key a no-op rather than an exception, which is the
        ' case on a first run.
        Registry.CurrentUser.DeleteSubKeyTree("Software\QualaZa.com", False)
    End Sub

    ''' <summary>
    ''' Removes both the registry settings and the whole temporary tree, including anything Commit
    ''' unpacked or linked there.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.CurrentUser.DeleteSubKeyTree("Software\QualaZa.com", False)
        IO.Directory.Delete(sRoot, True)
    End Sub

    ''' <summary>
    ''' Each argument is "NAME=VALUE" and is split on '=': for "FONTS=1", Parameters("FONTS")
    ''' becomes "1". Only the text before the first '=' and up to the second is used. An argument
    ''' without '=' throws IndexOutOfRangeException.
    ''' </summary>
    Private Function NewInstaller(ParamArray aParams As String()) As ATEInstaller
        Dim oInst As New ATEInstaller
        oInst.Context = New Configuration.Install.InstallContext
        For Each sParam As String In aParams
            oInst.Context.Parameters(sParam.Split("="c)(0)) = sParam.Split("="c)(1)
        Next
        ' Set after the loop, so it always wins over any assemblypath passed in; it makes the
        ' installer treat sApp as the folder it was installed to.
        oInst.Context.Parameters("assemblypath") = IO.Path.Combine(sApp, "ANSIEditorInstall.dll")
        Return oInst
    End Function

    ''' <summary>ATEFONTS.EXE beside the installer: the self-extractor stand-in and its pack.</summary>
    Private Sub AddFontPack()
        ' File.Copy without overwrite throws if ATEFONTS.EXE already exists, so each test may call
        ' this at most once.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SelfExtractor.exe"), IO.Path.Combine(sApp, "ATEFONTS.EXE"))
        ' The archive sits beside the executable with a single entry, Font1.ans, holding "font";
        ' the tests later look for that file in the chosen fonts folder.
        Using oZip = IO.Compression.ZipFile.Open(IO.Path.Combine(sApp, "ATEFONTS.zip"), IO.Compression.ZipArchiveMode.Create)
            Using w As New IO.StreamWriter(oZip.CreateEntry("Font1.ans").Open)
                w.Write("font")
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Gives Nothing both when the key is absent and when the value is absent, since GetValue
    ''' returns Nothing for a missing name. The Object return type lets Assert.Null and a string
    ''' Assert.Equal use it alike.
    ''' </summary>
    Private Function SavedFontsPath() As Object
        Using rk = Registry.CurrentUser.OpenSubKey(SETTINGS_KEY)
            Return If(rk Is Nothing, Nothing, rk.GetValue("FontsCollectionPath"))
        End Using
    End Function

    ''' <summary>
    ''' The installer writes its log beside assemblypath; reading it throws if nothing was logged.
    ''' </summary>
    Private Function Log() As String
        Return IO.File.ReadAllText(IO.Path.Combine(sApp, "ATEInstLog.TXT"))
    End Function

    ''' <summary>Answers the uninstaller's question box from another thread.</summary>
    Private Sub AnswerQuestion(ByVal eAnswer As Windows.Forms.DialogResult)
        ' Polls every 100 ms, up to 300 times (about 30 s), for any open form. It answers only the
        ' first one it finds, then ends. If no form appears, the thread ends without answering.
        Dim t As New Threading.Thread(
            Sub()
                For i As Integer = 1 To 300
                    Threading.Thread.Sleep(100)
                    For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                        ' BeginInvoke runs the assignment on the thread that owns the form;
                        ' setting DialogResult on a modal form closes it, and ShowDialog returns
                        ' that value to the uninstaller.
                        f.BeginInvoke(Sub() f.DialogResult = eAnswer)
                        Return
                    Next
                Next
            End Sub)
        ' A background thread does not keep the test process alive if no dialog ever appears.
        t.IsBackground = True
        t.Start()
    End Sub

    <Fact>
    Public Sub Install_SavesFontsChoiceAndLogsBesideTheAssembly()
        ' The Hashtable takes the place of the saved state that installutil passes between the
        ' install phases.
        Dim htState As New Hashtable

        NewInstaller("FONTS=1").Install(htState)

        Assert.Equal("1", htState("FONTS"))
        ' The log is read after Install returns, so the entry must already be flushed to the file.
        Assert.Contains("Install: 'FONTS' Parameter Added to Context", Log)
    End Sub

    <Fact>
    Public Sub Install_WithoutFontsParameter_LogsTheErrorAndSavesNothing()
        Dim htState As New Hashtable

        ' Without FONTS, Install must log the error rather than throw; an exception here would
        ' fail the test before the asserts.
        NewInstaller().Install(htState)

        Assert.False(htState.Contains("FONTS"))
        Assert.Contains("Exception! Install: Error Install Custom Parameters", Log)
    End Sub

    <Fact>
    Public Sub Commit_WithFontPack_CreatesShortcutsUnpacksFontsAndSavesTheirPath()
        AddFontPack()

        ' FONTS=1 chooses the fonts. ALLUSERS=0 leads Commit to put the shortcuts under sMenu,
        ' per-user.
        NewInstaller("FONTS=1", "ALLUSERS=0").Commit(New Hashtable)

        Assert.Equal(6, IO.Directory.GetFiles(sMenu, "*.lnk").Length)
        ' Under XDG the .lnk is read as text: desktop-entry "Key=value" lines, each ending in LF,
        ' which is why the checks below include vbLf.
        Dim sEditorLink As String = IO.File.ReadAllText(IO.Path.Combine(sMenu, "ATE - ANSI Text Editor.lnk"))
        Assert.Contains("Exec=""" & IO.Path.Combine(sApp, "ANSI-Editor.Exe") & """" & vbLf, sEditorLink)
        Assert.Contains("Path=" & sApp & vbLf, sEditorLink)
        Assert.Contains("Icon=" & IO.Path.Combine(sApp, "ANSI-Editor.Exe") & vbLf, sEditorLink)
        Assert.Contains("Comment=ATE - Ansi Text Editor" & vbLf, sEditorLink)
        Assert.Contains("X-WindowStyle=1", sEditorLink)
        Assert.True(IO.File.Exists(IO.Path.Combine(sDefaultFonts, "Font1.ans")))
        ' The stored value is compared exactly as written, with "app\ANSIFonts" passed as one
        ' segment to Path.Combine.
        Assert.Equal(IO.Path.Combine(sRoot, "config", "app\ANSIFonts"), SavedFontsPath)
        ' Commit is expected to log this entry and still finish its other steps, which the asserts
        ' above confirm.
        Assert.Contains("Exception! Commit: Error Commit CheckSQLCompact", Log)
    End Sub

    <Fact>
    Public Sub Commit_FontsNotChosen_RemovesTheEmptyFolderAndSavesNoPath()
        AddFontPack()

        ' With FONTS=0 the fonts folder is removed and no path is stored, but the shortcuts are
        ' still made.
        NewInstaller("FONTS=0", "ALLUSERS=0").Commit(New Hashtable)

        Assert.False(IO.Directory.Exists(sDefaultFonts))
        Assert.Null(SavedFontsPath)
        Assert.Equal(6, IO.Directory.GetFiles(sMenu, "*.lnk").Length)
    End Sub

    <Fact>
    Public Sub Commit_ReusesTheFontsPathOfAnEarlierInstall()
        Dim sEarlier As String = IO.Path.Combine(sRoot, "MyFonts")
        IO.Directory.CreateDirectory(sEarlier)
        Dim oInst As ATEInstaller = NewInstaller("FONTS=CHECKED", "ALLUSERS=0")
        ' Writing FontsCollectionPath before Commit takes the place of an earlier install.
        ' FONTS=CHECKED counts as choosing fonts, since the pack is then unpacked into sEarlier
        ' rather than into the default folder.
        oInst.SaveVariousSet("FontsCollectionPath", sEarlier)
        AddFontPack()

        oInst.Commit(New Hashtable)

        Assert.True(IO.File.Exists(IO.Path.Combine(sEarlier, "Font1.ans")))
        Assert.False(IO.Directory.Exists(sDefaultFonts))
    End Sub

    <Fact>
    Public Sub Commit_WithoutAllUsersParameter_Throws()
        ' Commit reads ALLUSERS without a guard, so leaving it out surfaces as a
        ' NullReferenceException.
        Assert.Throws(Of NullReferenceException)(Sub() NewInstaller("FONTS=1").Commit(New Hashtable))
    End Sub

    ''' <summary>
    ''' Yes to the uninstaller's question removes the unpacked fonts; No keeps them.
    ''' </summary>
    <Theory>
    <InlineData(Windows.Forms.DialogResult.Yes, False)>
    <InlineData(Windows.Forms.DialogResult.No, True)>
    Public Sub Uninstall_RemovesTheShortcutsAndTheFontsWhenAsked(ByVal eAnswer As Windows.Forms.DialogResult, ByVal bFontsKept As Boolean)
        AddFontPack()
        NewInstaller("FONTS=1", "ALLUSERS=0").Commit(New Hashtable)
        ' Must start before Uninstall, because Uninstall blocks on its question box until the
        ' thread answers it.
        AnswerQuestion(eAnswer)

        NewInstaller().Uninstall(New Hashtable)

        Assert.False(IO.Directory.Exists(sMenu))
        ' Only the shortcut folder itself is removed; its parent Programs folder stays.
        Assert.True(IO.Directory.Exists(IO.Path.Combine(sRoot, "data", "applications", "Programs")))
        Assert.Equal(bFontsKept, IO.File.Exists(IO.Path.Combine(sDefaultFonts, "Font1.ans")))
    End Sub

    <Fact>
    Public Sub RegisterVOBJViewer_MergesAFileThatNamesEachHiveInFull()
        ' A stand-in regedit on the PATH keeps the file it is given and drops the empty temp file
        ' whose name the installer extended.
        Dim sBin As String = IO.Path.Combine(sRoot, "bin"), sKept As String = IO.Path.Combine(sRoot, "merged.reg")
        ' PATH is process-wide, so its old value is kept and restored in Finally even if the call
        ' throws.
        Dim sPath As String = Environment.GetEnvironmentVariable("PATH")
        IO.Directory.CreateDirectory(sBin)
        ' The script copies its second argument, so the test expects the .reg file in that
        ' position; ${2%.reg} strips a trailing ".reg" to find the name to delete.
        IO.File.WriteAllText(IO.Path.Combine(sBin, "regedit"), "#!/bin/sh" & vbLf & "cp ""$2"" """ & sKept & """ && rm -f ""${2%.reg}""" & vbLf)
        ' WaitForExit makes sure the script is executable before the installer runs it.
        Diagnostics.Process.Start("chmod", "+x """ & IO.Path.Combine(sBin, "regedit") & """").WaitForExit()
        ' Prepending the folder makes this regedit the first one the installer's call finds.
        Environment.SetEnvironmentVariable("PATH", sBin & IO.Path.PathSeparator & sPath)
        Try
            NewInstaller().RegisterVOBJViewer("C:\Tools\VOBJTOOL.exe")
        Finally
            Environment.SetEnvironmentVariable("PATH", sPath)
        End Try

        ' Lines starting with "[" are the key headers of the merged file.
        Dim aKeys As String() = IO.File.ReadAllLines(sKept).Where(Function(l) l.StartsWith("[")).ToArray
        ' Twelve keys in all. Each must begin with a hive written out in full, HKEY_CLASSES_ROOT
        ' or HKEY_CURRENT_USER followed by a backslash, so an abbreviated hive name fails the
        ' match.
        Assert.Equal(12, aKeys.Length)
        Assert.All(aKeys, Sub(l) Assert.Matches("^\[HKEY_(CLASSES_ROOT|CURRENT_USER)\\", l))
    End Sub

    <Fact>
    Public Sub Rollback_Logs()
        ' Rollback is given an empty state and no parameters, and is still expected to write its
        ' log entry.
        NewInstaller().Rollback(New Hashtable)

        Assert.Contains("Rollback: MyBase.Rollback Executed", Log)
    End Sub

End Class
