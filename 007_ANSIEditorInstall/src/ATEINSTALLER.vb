' Runs as a setup custom-action installer that logs each phase to a text file beside the installed
' assembly and reports failures to the Application event log. Install records the FONTS choice in
' the saved state. Commit then installs a database runtime when its registry key is absent,
' resolves a fonts folder, creates Start Menu shortcuts through the WScript.Shell COM object, and
' runs the bundled self-extracting font and sample packages. The chosen fonts folder is kept as a
' per-user registry value, so a later Commit reuses it and Uninstall can offer to delete it. Most
' steps sit in their own Try blocks, so one failure is logged or ignored and the later steps still
' run.
Imports IWshRuntimeLibrary

''' <summary>
''' RunInstaller(True) lets installer tooling discover this class. Every override reads its inputs
''' from Context.Parameters, so the custom action has to supply keys such as assemblypath, FONTS,
''' SAMPLES and ALLUSERS.
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class ATEInstaller
    Inherits System.Configuration.Install.Installer
    ''' <summary>
    ''' Install registers this as an event source in the Application log, and every
    ''' EventLog.WriteEntry call here uses it.
    ''' </summary>
    Const EVENTSOURCE_NAME As String = "ATE"
    ''' <summary>
    ''' Starting value only; LogMsg replaces it on every call with a path in the install folder.
    ''' </summary>
    Private LogFilePath As String = "C:\ATEInstLog.TXT"
    ''' <summary>
    ''' Common application data folder. It holds the fonts folder for all-users installs and the
    ''' samples folder in every case.
    ''' </summary>
    Private AppFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "AnsiTextEditor")

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Rebuilds the log path from the assemblypath parameter before each append, so the log lands
    ''' next to the installed assembly. Any error, such as a missing parameter or a locked file, is
    ''' swallowed and that message is lost.
    ''' </summary>
    Private Sub LogMsg(sMsg As String)
        Try
            LogFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Me.Context.Parameters("assemblypath").ToString), "ATEInstLog.TXT")
            IO.File.AppendAllText(LogFilePath, sMsg & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the installer designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Runs before Commit. The FONTS value stored in stateSaver here is handed back as savedState,
    ''' although the later methods read Context.Parameters instead.
    ''' </summary>
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)

        Try
            MyBase.Install(stateSaver)
            LogMsg("Install: MyBase.Install Executed")

            ' CreateEventSource throws when the source already exists, as on a reinstall. The
            ' catch then logs the error and writes an event entry, and Install carries on to the
            ' parameter block.
            EventLog.CreateEventSource(EVENTSOURCE_NAME, "Application")
        Catch ex As Exception
            LogMsg("Exception! Install: Error Install StateSaver" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            EventLog.WriteEntry(EVENTSOURCE_NAME, "Error Install StateSaver")
        End Try

        Try
            ' Passing Nothing sends the parameter dump only to the log file.
            writeContext(Nothing)
            ' A missing FONTS parameter makes ToString throw, and Add throws on a duplicate key.
            ' Both land in the catch, and nothing is saved.
            stateSaver.Add("FONTS", Me.Context.Parameters("FONTS").ToString)
            LogMsg("Install: 'FONTS' Parameter Added to Context")

        Catch ex As Exception
            LogMsg("Exception! Install: Error Install Custom Parameters" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            EventLog.WriteEntry(EVENTSOURCE_NAME, "Error Install Custom Parameters")
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. The runtime check runs first, and the fonts folder is resolved before
    ''' the shortcuts are made and before the extractor writes into it. The setting is saved only
    ''' after the extractor has been run.
    ''' </summary>
    Public Overrides Sub Commit(ByVal savedState As System.Collections.IDictionary)
        Dim sGalleryExe As String
        Dim sInstallFolder As String
        Dim sSampleExe As String
        Dim diIntallFolder As IO.DirectoryInfo
        Try
            MyBase.Commit(savedState)
            LogMsg("Commit: MyBase.Commit Executed")
        Catch ex As Exception
            LogMsg("Exception! Commit: Error Commit StateSaver" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            EventLog.WriteEntry(EVENTSOURCE_NAME, "Error Commit StateSaver")
        End Try

        writeContext(Nothing)

        ' These path computations sit outside any Try, so a missing assemblypath parameter ends
        ' Commit with an exception before any shortcut or package step.
        sGalleryExe = IO.Path.Combine(IO.Path.GetDirectoryName(Me.Context.Parameters("assemblypath").ToString), "ATEFONTS.EXE")
        sSampleExe = IO.Path.Combine(IO.Path.GetDirectoryName(Me.Context.Parameters("assemblypath").ToString), "SAMPLEDATA.EXE")

        sInstallFolder = IO.Path.GetDirectoryName(Me.Context.Parameters("assemblypath").ToString)

        diIntallFolder = New IO.DirectoryInfo(sInstallFolder)

        LogMsg("Commit: sGalleryExe: " & sGalleryExe)
        LogMsg("Commit: sInstallFolder: " & sInstallFolder)

        Try
            CheckSQLCompact()
        Catch ex As Exception
            LogMsg("Exception! Commit: Error Commit CheckSQLCompact" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            EventLog.WriteEntry(EVENTSOURCE_NAME, "Error Commit CheckSQLCompact")
        End Try

        Dim sFontsFolder As String = ""

        sFontsFolder = ""

        ' A previously saved FontsCollectionPath wins over the computed default. With no registry
        ' value, the empty default comes back and the folder is derived below.
        sFontsFolder = ReadVariousSet("FontsCollectionPath", sFontsFolder)
        LogMsg("Commit: sFontsFolder (Settings): " & sFontsFolder)

        If sFontsFolder = "" Then
            ' An ALLUSERS value other than "1" gives a per-user folder named after the install
            ' folder. For example, an install in C:\Apps\ATE gives %AppData%\ATE\ANSIFonts. A
            ' missing ALLUSERS parameter throws here, outside any Try.
            If Not (Me.Context.Parameters("ALLUSERS").ToString = "1") Then
                sFontsFolder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), diIntallFolder.Name & "\ANSIFonts")
            Else
                sFontsFolder = IO.Path.Combine(AppFolder, "ANSIFonts")
            End If
            LogMsg("Commit: sFontsFolder (Determined): " & sFontsFolder)

            ' The folder is created before the extractor runs so it has an existing target;
            ' CreateDirectory also builds any missing parent folders.
            If Not IO.Directory.Exists(sFontsFolder) Then
                IO.Directory.CreateDirectory(sFontsFolder)
            End If
        End If

        ' Each call traps its own errors and returns False, so one failed shortcut does not stop
        ' the rest. The outer empty catch only covers anything that escapes them.
        Try
            CreateShortCutInStartMenu("\Programs\ATE - Ansi Text Editor\ATE - ANSI Text Editor.lnk", "ATE - Ansi Text Editor", IO.Path.Combine(sInstallFolder, "ANSI-Editor.Exe"))
            CreateShortCutInStartMenu("\Programs\ATE - Ansi Text Editor\ATE - ANSI Viewer.lnk", "ATE - Ansi Viewer", IO.Path.Combine(sInstallFolder, "ANSI-Viewer.exe"))
            CreateShortCutInStartMenu("\Programs\ATE - Ansi Text Editor\Uninstall ATE - Ansi Text Editor.lnk", "Uninstall ATE - Ansi Text Editor", IO.Path.Combine(sInstallFolder, "Uninstall ATE-Ansi-Text-Editor.exe"))
            CreateShortCutInStartMenu("\Programs\ATE - Ansi Text Editor\ATE - Ansi Text Editor Help.lnk", "ATE - Ansi Text Editor Help", IO.Path.Combine(sInstallFolder, "AnsiTextEditor.chm"))
            CreateShortCutInStartMenu("\Programs\ATE - Ansi Text Editor\ATE - Ansi Text Editor Release Intro.lnk", "ATE - Ansi Text Editor Release Intro", IO.Path.Combine(sInstallFolder, "RoySACcom.exe"))
            ' The optional fourth argument becomes the shortcut's command-line arguments, with
            ' Notepad as the target.
            CreateShortCutInStartMenu("\Programs\ATE - Ansi Text Editor\ATE - Ansi Text Editor Release NFO File.lnk", "ATE - Ansi Text Editor Release NFO File", IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "Notepad.exe"), IO.Path.Combine(sInstallFolder, "ANSI-Viewer.exe"))
            LogMsg("Commit: Start Menu Entries Created")
        Catch ex As Exception
        End Try

        Try
            If IO.File.Exists(sGalleryExe) Then
                ' Accepts "1", or "CHECKED" in any letter case. A missing FONTS parameter throws
                ' into the outer catch, which also skips the samples step.
                If Me.Context.Parameters("FONTS").ToString = "1" Or Me.Context.Parameters("FONTS").ToString.ToUpper = "CHECKED" Then
                    LogMsg("Commit: 'Fonts' Parameter Set to '1' and '" & sGalleryExe & "' exists")

                    ' The extractor gets -y and an -o option with the folder in quotes. ExecShell
                    ' waits for it to exit before the path is saved.
                    ExecShell(sGalleryExe, "-y -o""" & sFontsFolder & """")
                    ' The path is saved only on this branch, so Uninstall has a folder to offer
                    ' for deletion only if fonts were extracted at some point.
                    SaveVariousSet("FontsCollectionPath", sFontsFolder)
                    LogMsg("Commit: Setting 'FontsCollectionPath' Saved")

                Else
                    Try
                        If IO.Directory.Exists(sFontsFolder) Then
                            LogMsg("Commit: '" & sFontsFolder & "' exists")
                            ' A non-recursive delete removes the folder only if it is empty, such
                            ' as the one just created above. A folder that still holds fonts makes
                            ' Delete throw, and the inner catch keeps it.
                            IO.Directory.Delete(sFontsFolder, False)
                            LogMsg("Commit: '" & sFontsFolder & "' Deleted")
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
            If IO.File.Exists(sSampleExe) Then
                If Me.Context.Parameters("SAMPLES").ToString = "1" Then
                    LogMsg("Commit: 'SAMPLES' Parameter Set to '1' and '" & sSampleExe & "' exists")
                    ' Samples always go under the common application data folder, whatever
                    ' ALLUSERS says.
                    Dim sSamplesFolder As String = IO.Path.Combine(AppFolder, "Samples")
                    If Not IO.Directory.Exists(sSamplesFolder) Then
                        IO.Directory.CreateDirectory(sSamplesFolder)
                    End If
                    ExecShell(sSampleExe, "-y -o""" & sSamplesFolder & """")
                End If
            End If
        Catch ex As Exception
            ' Only the event entry is written here; no log line records the exception details.
            EventLog.WriteEntry(EVENTSOURCE_NAME, "Error Commit Custom Execution")
        End Try

    End Sub
    ''' <summary>
    ''' The base method raises AfterInstall and is called from within MyBase.Install. This log line
    ''' therefore appears before Install's own "Executed" line.
    ''' </summary>
    Protected Overrides Sub OnAfterInstall(ByVal savedState As IDictionary)
        MyBase.OnAfterInstall(savedState)
        LogMsg("OnAfterInstall: MyBase.OnAfterInstall Executed")
    End Sub

    ''' <summary>
    ''' Starts a hidden child process directly rather than through the shell, so sFileName must be
    ''' an executable. The exit code is never inspected.
    ''' </summary>
    Private Sub ExecShell(ByVal sFileName As String, ByVal sArguments As String)
        Dim iProc As New System.Diagnostics.Process
        Dim iProcInfo As New System.Diagnostics.ProcessStartInfo

        iProcInfo.FileName = sFileName
        iProcInfo.Arguments = sArguments
        LogMsg("ExecShell: Execute '" & iProcInfo.FileName & "' with Arguments: " & iProcInfo.Arguments)
        iProcInfo.UseShellExecute = False
        iProcInfo.CreateNoWindow = True
        iProcInfo.ErrorDialog = False

        iProc.StartInfo = iProcInfo
        iProc.Start()
        ' A timeout of 1073741824 ms is about 12.4 days, so in practice Commit blocks until the
        ' extractor finishes.
        iProc.WaitForExit(1073741824 * 1)

    End Sub
    ''' <summary>
    ''' Dumps the number of context parameters and each key=value pair to the log, and also to wrkSW
    ''' when one is given.
    ''' </summary>
    Private Sub writeContext(ByVal wrkSW As System.IO.StreamWriter)

        Dim sCurKey As String

        If Not (wrkSW Is Nothing) Then
            wrkSW.WriteLine("Context Parameters")
            wrkSW.WriteLine("Count : " & Me.Context.Parameters.Count.ToString)
            wrkSW.WriteLine("Keys : " & Me.Context.Parameters.Keys.Count.ToString)
            wrkSW.WriteLine("Values : " & Me.Context.Parameters.Values.Count.ToString)
        End If
        LogMsg("Context Parameters")
        LogMsg("Count : " & Me.Context.Parameters.Count.ToString)
        LogMsg("Keys : " & Me.Context.Parameters.Keys.Count.ToString)
        LogMsg("Values : " & Me.Context.Parameters.Values.Count.ToString)


        For Each sCurKey In Me.Context.Parameters.Keys
            If Not (wrkSW Is Nothing) Then
                wrkSW.WriteLine("ContextKey [" & sCurKey & "]=" & Me.Context.Parameters(sCurKey).ToString)
            End If
            LogMsg("ContextKey [" & sCurKey & "]=" & Me.Context.Parameters(sCurKey).ToString)
        Next

    End Sub
    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        Dim sFontsFolder As String

        Try
            MyBase.Uninstall(savedState)
            LogMsg("Uninstall: MyBase.Uninstall Executed")
        Catch ex As Exception
            EventLog.WriteEntry(EVENTSOURCE_NAME, "Error Uninstall StateSaver")
        End Try

        sFontsFolder = ""
        ' The path comes from the current user's registry. An empty or absent value makes
        ' Directory.Exists return false, so no prompt is shown.
        sFontsFolder = ReadVariousSet("FontsCollectionPath", sFontsFolder)

        Try
            If IO.Directory.Exists(sFontsFolder) Then
                ' A modal Yes/No box is shown during uninstall. Only Yes deletes the folder
                ' together with everything in it.
                Dim iMsgRes As Integer = MsgBox("Do you also want to remove the Fonts Collection at " & vbNewLine & "'" & sFontsFolder & "'?", vbQuestion + vbYesNo, "ATE Uninstaller")
                If iMsgRes = vbYes Then
                    IO.Directory.Delete(sFontsFolder, True)
                End If
            End If

            ' The shortcut files are removed first, then the folder itself is deleted recursively,
            ' which also clears anything else placed in it. Each call ignores missing entries and
            ' its own errors.
            DeleteStartMenuEntry("\Programs\ATE - Ansi Text Editor\ATE - ANSI Text Editor.lnk", False)
            DeleteStartMenuEntry("\Programs\ATE - Ansi Text Editor\ATE - ANSI Viewer.lnk", False)
            DeleteStartMenuEntry("\Programs\ATE - Ansi Text Editor\Uninstall ATE - Ansi Text Editor.lnk", False)
            DeleteStartMenuEntry("\Programs\ATE - Ansi Text Editor\ATE - Ansi Text Editor Help.lnk", False)
            DeleteStartMenuEntry("\Programs\ATE - Ansi Text Editor\ATE - Ansi Text Editor Release Intro.lnk", False)
            DeleteStartMenuEntry("\Programs\ATE - Ansi Text Editor\ATE - Ansi Text Editor Release NFO File.lnk", False)

            DeleteStartMenuEntry("\Programs\ATE - Ansi Text Editor", True)

        Catch ex As Exception
            EventLog.WriteEntry(EVENTSOURCE_NAME, "Error Uninstall Custom Execution")
        End Try
    End Sub
    ''' <summary>
    ''' Only the base rollback runs and is logged; this method undoes none of the custom steps.
    ''' </summary>
    Public Overrides Sub Rollback(ByVal savedState As System.Collections.IDictionary)
        Try
            MyBase.Rollback(savedState)
            LogMsg("Rollback: MyBase.Rollback Executed")
        Catch ex As Exception
            EventLog.WriteEntry(EVENTSOURCE_NAME, "Error Rollback StateSaver")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a .lnk under the current user's Start Menu. sPath is appended verbatim, so it must
    ''' begin with a backslash. Returns True on success, or False after writing an event entry.
    ''' </summary>
    Public Function CreateShortCutInStartMenu _
       (
           ByVal sPath As String,
           ByVal sLabel As String,
           ByVal sTarget As String,
           Optional ByVal sArguments As String = "",
           Optional ByVal sIcon As String = "",
           Optional ByVal sWorkDir As String = "",
           Optional ByVal iWindowsStyle As __MIDL___MIDL_itf_iwshom_0001_0016_0001 = __MIDL___MIDL_itf_iwshom_0001_0016_0001.WshNormalFocus
       ) As Boolean
        ' Determine Windows StartMenu special Folder
        Dim sMenuPath As String = ""

        Try
            Dim oWSH As WshShell
            Dim oSC As IWshRuntimeLibrary.IWshShortcut

            ' Empty defaults are filled from the target: the working directory becomes its folder
            ' and the icon its own file. For example, C:\Apps\ATE\ANSI-Viewer.exe gives the
            ' working folder C:\Apps\ATE.
            If sWorkDir = "" Then sWorkDir = System.IO.Path.GetDirectoryName(sTarget)
            If sIcon = "" Then sIcon = sTarget
            ' The shell object is created from its ProgId and used as a WshShell.
            oWSH = CreateObject("WScript.Shell")
            sMenuPath = oWSH.SpecialFolders.Item("StartMenu")
            ' Creates the submenu folder, such as ...\Programs\ATE - Ansi Text Editor, before the
            ' shortcut is saved into it.
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(sMenuPath & sPath)) Then
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(sMenuPath & sPath))
            End If
            ' CreateShortcut only builds the object in memory; nothing is written to disk until
            ' Save below.
            oSC = oWSH.CreateShortcut(sMenuPath & sPath)
            With oSC
                .TargetPath = sTarget
                .WindowStyle = iWindowsStyle
                .Description = sLabel
                .WorkingDirectory = sWorkDir
                .IconLocation = sIcon
                .Arguments = sArguments
                .Save()
            End With
            Return True
        Catch ex As Exception
            ' sMenuPath is still empty if the failure came before the Start Menu lookup, so the
            ' message then shows only sPath.
            EventLog.WriteEntry(EVENTSOURCE_NAME, "Error creating shortcut at " & sMenuPath & sPath & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Resolves sLocation against the current user's Start Menu, the same way shortcut creation
    ''' does. bIsDirectory chooses a recursive folder delete over a single file delete. Absent
    ''' entries and any errors are ignored.
    ''' </summary>
    Public Sub DeleteStartMenuEntry(ByVal sLocation As String, ByVal bIsDirectory As Boolean)
        Dim sMenuPath As String

        Dim sDelPath As String
        Try
            Dim oWSH As WshShell

            oWSH = CreateObject("WScript.Shell")
            sMenuPath = oWSH.SpecialFolders.Item("StartMenu")

            sDelPath = sMenuPath & sLocation
            If bIsDirectory Then
                If System.IO.Directory.Exists(sDelPath) Then
                    System.IO.Directory.Delete(sDelPath, True)
                End If
            Else
                If System.IO.File.Exists(sDelPath) Then
                    System.IO.File.Delete(sDelPath)
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Looks for the runtime's registry key under HKLM. Only when the key is absent does it install
    ''' the bundled MSI packages from the install folder with msiexec /passive.
    ''' </summary>
    Public Sub CheckSQLCompact()

        Dim mk As Microsoft.Win32.RegistryKey
        mk = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Microsoft\\Microsoft SQL Server Compact Edition\\v3.5", False)
        LogMsg("SQLCompact: Check for HKLM\Software\\Microsoft\\Microsoft SQL Server Compact Edition\\v3.5")

        ' Check if the software is installed
        If mk Is Nothing Then
            LogMsg("SQLCompact: Not Found")
            Dim sSQLInstallPath As String
            Dim iProc As System.Diagnostics.Process
            Dim iProcInfo As System.Diagnostics.ProcessStartInfo

            sSQLInstallPath = System.IO.Path.GetDirectoryName(Me.Context.Parameters("assemblypath").ToString)
            LogMsg("SQLCompact: SQLInstallBase: " & sSQLInstallPath)

            iProc = New System.Diagnostics.Process
            iProcInfo = New System.Diagnostics.ProcessStartInfo
            iProcInfo.FileName = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "msiexec.exe")
            ' The x86 package is installed first, and the x64 one follows only on a 64-bit OS.
            ' Each waits up to the same limit of about 12.4 days, and neither exit code is
            ' checked.
            iProcInfo.Arguments = "/i """ & System.IO.Path.Combine(sSQLInstallPath, "SQLCompact3.5SP2-SSCERuntime_x86-ENU.msi") & """ /passive "
            LogMsg("SQLCompact: Exec: " & iProcInfo.FileName & ", Arguments: " & iProcInfo.Arguments)
            iProcInfo.UseShellExecute = False
            iProcInfo.CreateNoWindow = True
            iProcInfo.ErrorDialog = False

            iProc.StartInfo = iProcInfo
            iProc.Start()
            iProc.WaitForExit(1073741824 * 1)

            If Environment.Is64BitOperatingSystem Then
                LogMsg("SQLCompact: 64Bit OS")

                iProc = New System.Diagnostics.Process
                iProcInfo = New System.Diagnostics.ProcessStartInfo

                iProcInfo.FileName = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "msiexec.exe")
                iProcInfo.Arguments = "/i """ & System.IO.Path.Combine(sSQLInstallPath, "SQLCompact3.5SP2-SSCERuntime_x64-ENU.msi") & """ /passive "
                LogMsg("SQLCompact: Exec: " & iProcInfo.FileName & ", Arguments: " & iProcInfo.Arguments)
                iProcInfo.UseShellExecute = False
                iProcInfo.CreateNoWindow = True
                iProcInfo.ErrorDialog = False

                iProc.StartInfo = iProcInfo
                iProc.Start()
                iProc.WaitForExit(1073741824 * 1)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Writes a temporary .reg file that associates .vobj files with the given viewer, then merges
    ''' it with regedit in silent mode.
    ''' </summary>
    Public Sub RegisterVOBJViewer(ByVal sViewerPath As String)
        ' For example, C:\Tools\VOBJTOOL.exe becomes C:\\Tools\\VOBJTOOL.exe. Start 1 with Count
        ' -1 replaces every backslash.
        Dim sExePath As String = Replace(sViewerPath, "\", "\\", 1, -1, CompareMethod.Text)    ' since backslash is a special char we have to escape it by adding another backslash
        ' GetTempFileName returns a full path, and Combine returns a rooted second argument
        ' unchanged. The .reg file is therefore that temp name with .reg appended.
        Dim sRegFile As String = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetTempFileName & ".reg")
        Dim sContent As String

        ' create reg file with content specified below
        sContent = "Windows Registry Editor Version 5.00" & vbCrLf & _
            "[HKEY_CLASSES_ROOT\.vobj]" & vbCrLf & _
            "@=""vobj_auto_file""" & vbCrLf & _
            "[HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.vobj]" & vbCrLf & _
            "[HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.vobj\OpenWithProgids]" & vbCrLf & _
            """vobj_auto_file""=hex(0):" & vbCrLf & _
            "[HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.vobj\UserChoice]" & vbCrLf & _
            """Progid""=""Applications\\VOBJTOOL.exe""" & vbCrLf & _
            "[HKEY_CURRENT_USER\Software\Classes\Applications\VOBJTOOL.exe]" & vbCrLf & _
            "[HKEY_CURRENT_USER\Software\Classes\Applications\VOBJTOOL.exe\shell]" & vbCrLf & _
            "[HKEY_CURRENT_USER\Software\Classes\Applications\VOBJTOOL.exe\shell\open]" & vbCrLf & _
            "[HKEY_CURRENT_USER\Software\Classes\Applications\VOBJTOOL.exe\shell\open\command]" & vbCrLf & _
            "@=""\""<PATH>\"" \""%1\""""" & vbCrLf & _
            "[HKEY_CLASSES_ROOT\vobj_auto_file]" & vbCrLf & _
            "[HKEY_CLASSES_ROOT\vobj_auto_file\shell]" & vbCrLf & _
            "[HKEY_CLASSES_ROOT\vobj_auto_file\shell\open]" & vbCrLf & _
            "[HKEY_CLASSES_ROOT\vobj_auto_file\shell\open\command]" & vbCrLf & _
            "@=""\""<PATH>\"" \""%1\""""" & vbCrLf
        ' replace the placeholder <PATH> with the actual path to VOBJTOOL.EXE
        sContent = Replace(sContent, "<PATH>", sExePath)

        If IO.File.Exists(sRegFile) Then
            IO.File.Delete(sRegFile)
        End If

        ' The content sets the open command for both the HKCU application key and the
        ' vobj_auto_file class. Once regedit unescapes it, the command reads
        ' "C:\Tools\VOBJTOOL.exe" "%1".
        Using oWriter As New IO.StreamWriter(sRegFile)
            oWriter.Write(sContent)
        End Using

        ' execute the registry file (REGEDIT.EXE is used in console/silent mode to silently merge the
        ' registry file into the currently logged-in user hive)
        Shell("regedit /s """ & sRegFile & """", vbHide, True, 10000)

        ' Shell waits at most 10000 ms for regedit, and the file is deleted afterwards whether or
        ' not regedit has finished.
        If IO.File.Exists(sRegFile) Then
            IO.File.Delete(sRegFile)
        End If
    End Sub

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is created only in InitializeComponent, so the Nothing check guards an
            ' instance whose construction did not reach that call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    '''''' Registry Functions ''''''
    Public Sub SaveVariousSet(ByVal n As String, ByVal v As Object)
        ' Stores the value as a string under the settings key in HKCU, creating the key path if
        ' needed. Errors are swallowed, so a failed save is silent.
        Try
            Dim sSubKey As String = "Software\\QualaZa.com\\ATE - ANSI-Text-Editor\\Various"
            Dim rk As Microsoft.Win32.RegistryKey
            rk = GetRegistryKey(sSubKey)
            If Not (rk Is Nothing) Then
                Try
                    ' Close runs in Finally, so the writable handle is released even if SetValue
                    ' throws.
                    rk.SetValue(n, CStr(v))
                Finally
                    rk.Close()
                End Try
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns the stored string, or def as a string when the key or value is missing. If anything
    ''' throws, def comes back unconverted. Reading also creates the settings key path through
    ''' GetRegistryKey.
    ''' </summary>
    Public Function ReadVariousSet(ByVal n As String, ByVal def As Object) As Object
        Try
            Dim dRet As String = CStr(def)
            Dim sSubKey As String = "Software\\QualaZa.com\\ATE - ANSI-Text-Editor\\Various"
            Dim rk As Microsoft.Win32.RegistryKey
            rk = GetRegistryKey(sSubKey)
            If Not (rk Is Nothing) Then
                dRet = CStr(rk.GetValue(n, CStr(def)))
                rk.Close()
            End If

            ReadVariousSet = dRet
        Catch ex As Exception
            ReadVariousSet = def
        End Try
    End Function
    ''' <summary>
    ''' Opens an HKCU key for writing. When the key does not exist yet, it first creates every
    ''' missing level.
    ''' </summary>
    Public Function GetRegistryKey(ByVal sKey As String) As Microsoft.Win32.RegistryKey
        ' Split uses the two-character "\\" separator, so the settings path yields four parts,
        ' from Software through Various.
        Dim sSplit As String() = Split(sKey, "\\")
        Dim rk As Microsoft.Win32.RegistryKey
        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)

        Dim sIst As String()

        If rk Is Nothing Then
            ' Each pass builds a prefix one part longer; for example, i = 1 gives the first two
            ' parts joined by "\\". A level is created only if it cannot be opened, and every
            ' handle is closed at once.
            For i = 0 To sSplit.Length - 1
                'Now create the key
                'Key contains non existing keys
                ReDim sIst(i)
                Array.ConstrainedCopy(sSplit, 0, sIst, 0, sIst.Length)
                sKey = Join(sIst, "\\")

                rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)
                If rk Is Nothing Then
                    rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sKey)
                    If Not rk Is Nothing Then rk.Close()
                Else
                    rk.Close()
                End If
            Next i
            ' After the last pass, sKey again holds the full path, which is reopened for writing.
            ' If that still fails, Nothing is returned, and callers check for it.
            rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)
        End If

        Return rk
    End Function

End Class
