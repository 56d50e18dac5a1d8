Imports ANSI_Editor.GlobalSupport
Imports System.Collections.Concurrent
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Path
Imports System.ComponentModel
Imports System.Net
Imports Microsoft.VisualBasic.ApplicationServices

Imports System.Threading

Public Class SixTeenColors
    Inherits DialogFormTemplate

    ''' <summary>
    ''' Hash code of the thread that ran the constructor. isMainThread compares the current thread's
    ''' hash code against it to decide whether FireAsync must marshal a call onto the form's thread.
    ''' </summary>
    Public MainThreadID As Integer = 0
    Private WithEvents oBass As Un4seen.BassMOD.BassMOD = Nothing
    Private WithEvents oFreeImageNet As Object = Nothing

    Friend WithEvents PackSelMenu As ContextMenuStrip
    Friend WithEvents selmnuSave As ToolStripMenuItem
    Friend WithEvents ItemSelMenu As ContextMenuStrip
    Friend WithEvents selmnuItemSave As ToolStripMenuItem


    Private Shared WithEvents oAns As Object = Nothing

    ''' <summary>
    ''' Download address of the selected pack's archive. It is built in
    ''' lstPacks_SelectedIndexChanged from the pack detail and cleared whenever the year or pack
    ''' selection changes. While it is empty, the shared Opening handler cancels both context menus.
    ''' </summary>
    Private PackFileUrl As String = ""
    ''' <summary>
    ''' Maps a lower-case extension such as ".ans" to its eFileTypes value.
    ''' lstItems_SelectedIndexChanged falls back to atText for any extension not found here.
    ''' </summary>
    Private oExclExt As FileExtensions = New FileExtensions
    ''' <summary>
    ''' Stays True until Form Load has filled the year list. Every SelectedIndexChanged handler
    ''' exits early while it is True, so binding events raised during setup start no requests.
    ''' </summary>
    Private isLoading As Boolean = True

    ''' <summary>
    ''' Handle of the tracker module now playing, or -1 when none. ResetObjects and the module
    ''' branch of FinalizeHTTPRequest stop and free the track before setting it back to -1.
    ''' </summary>
    Private BassPlayHandle As Integer = -1
    ''' <summary>
    ''' Stays -1 until BASSMOD_Init succeeds once, then becomes 1. The module branch initialises the
    ''' output device only while this is still -1, so later modules reuse the open device.
    ''' </summary>
    Private BassDevice As Integer = -1
    Private m_TrackID As Integer = -1
    Private m_Volume As Integer = 100
    ''' <summary>
    ''' Holds the module bytes handed to BASSMOD_MusicLoad; ResetObjects sets it to Nothing.
    ''' </summary>
    Private oMusic As Byte() = {0}
    Private NFOModHandle As Integer = -1 'give invalid value

    ''' <summary>
    ''' Set by the cancel button and by ResetObjects when the form closes. Once True,
    ''' UpdFrameAndAudio stops putting frames on screen and detaches the animation handler instead.
    ''' </summary>
    Private bCancelAll As Boolean = False
    Private bBrowseAlphaSite As Boolean = False
    Private sAlphaSiteURL As String = "http://alpha-artpacks.example/releases/artpacks/"
    Private sFreeImageDll As String = ""
    Private sFreeImageNetDll As String = ""

    ''' <summary>
    ''' FreeImageNet assembly loaded in Form Load. Only the two MethodInfo fields below are used
    ''' afterwards. Both stay Nothing when the assembly or a matching method is not found, which
    ''' leaves the graphic preview path without output.
    ''' </summary>
    Private asmFreeImageNet As System.Reflection.Assembly = Nothing
    Private bFreeImageNetLoaded As Boolean = False
    Private mmLoadFromStream As System.Reflection.MethodInfo = Nothing
    Private mmGetBitmap As System.Reflection.MethodInfo = Nothing
    ''' <summary>
    ''' Argument array reused for each reflective Invoke of the two FreeImage methods.
    ''' </summary>
    Private oParams As Object()

    ''' <summary>
    ''' Thumbnail threads still running, each named after its pack. Additions and removals are made
    ''' under a lock on the list, and ResetObjects on close waits until the list is empty.
    ''' </summary>
    Private lstThreads As List(Of Threading.Thread) = New List(Of Threading.Thread)
    ''' <summary>
    ''' When a pending request result is present, ResetObjects aborts it through its state as the
    ''' form closes.
    ''' </summary>
    Private reqState As WebRequestState = Nothing
    Private reqResult As IAsyncResult = Nothing

    ''' <summary>
    ''' Mirrors the animation checkbox so FinalizeHTTPRequest can read the setting without touching
    ''' the control. It is True by default, so ANSI files are shown while they are drawn unless the
    ''' box is cleared.
    ''' </summary>
    Private bchkAnimationMode As Boolean = True
    ''' <summary>
    ''' Mirrors chkAudioOn. True means the user has muted the music, so a new module starts at
    ''' volume 0 and the check handler fades out.
    ''' </summary>
    Private bchkAudioOn As Boolean = False

    ' Kept while the program runs, so the dialog opened again finds what it fetched before.
    Private Shared dictCacheYears As New Dictionary(Of String, sPack())
    ''' <summary>
    ''' Pack details keyed by pack name. Every successful fetch fills it, but it is read only while
    ''' the cache checkbox is ticked.
    ''' </summary>
    Private Shared dictCachePacks As New Dictionary(Of String, sPackDetail)
    ''' <summary>
    ''' A pack name present here means its thumbnail thread has already been started. The entry is
    ''' added under a lock before the thread starts and removed only when a thread reports that it
    ''' was cancelled.
    ''' </summary>
    Private Shared dictCachePackThumsStats As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Thumbnails keyed as "pack name|file name", read by lstItemsDrawItem for each row it paints.
    ''' </summary>
    Private Shared dictCacheItemThumbs As New Dictionary(Of String, Bitmap)
    ''' <summary>
    ''' Name of the pack last selected in lstPacks.
    ''' </summary>
    Private CurrentPack As String = ""


    ''' <summary>
    ''' Resolves where the two FreeImage libraries live. It prefers the application folder and
    ''' otherwise uses the temporary folder, so a copy already extracted there is reused on later
    ''' runs instead of being written again.
    ''' </summary>
    Private Sub SixTeenColors_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If File.Exists(Path.Combine(App_Path(), "FreeImage.dll")) Then
            sFreeImageDll = Path.Combine(App_Path(), "FreeImage.dll")
        Else
            sFreeImageDll = Path.Combine(Path.GetTempPath(), "FreeImage.dll")
        End If

        If File.Exists(Path.Combine(App_Path(), "FreeImageNet.dll")) Then
            sFreeImageNetDll = Path.Combine(App_Path(), "FreeImageNet.dll")
        Else
            sFreeImageNetDll = Path.Combine(Path.GetTempPath(), "FreeImageNet.dll")
        End If

        ' Extraction happens only when neither folder holds the library. The embedded resource is
        ' read into a buffer sized from the stream length and written with FileMode.CreateNew,
        ' which throws rather than overwrite an existing file.
        If Not File.Exists(sFreeImageDll) Then
            Dim asmTemp As Reflection.Assembly
            Dim iSize As Long = 0
            Dim aLocalAssembly As Reflection.AssemblyName
            Dim sAssemblyTitle As String = "ANSI-Editor.FreeImage.dll"

            asmTemp = Reflection.Assembly.GetExecutingAssembly()

            'extract and save embedded dll
            Dim mystream As IO.Stream = asmTemp.GetManifestResourceStream(sAssemblyTitle)
            iSize = mystream.Length
            Dim buffer(iSize - 1) As Byte
            mystream.Position = 0
            mystream.Read(buffer, 0, iSize)
            Dim fs As New IO.FileStream(sFreeImageDll, IO.FileMode.CreateNew, IO.FileAccess.Write)
            fs.Write(buffer, 0, iSize)
            fs.Close() : fs = Nothing
        End If

        ' The managed wrapper is extracted the same way under its own resource name.
        If Not File.Exists(sFreeImageNetDll) Then
            Dim asmTemp As Reflection.Assembly
            Dim iSize As Long = 0
            Dim aLocalAssembly As Reflection.AssemblyName
            Dim sAssemblyTitle As String = "ANSI-Editor.FreeImageNet.dll"

            asmTemp = Reflection.Assembly.GetExecutingAssembly()

            'extract and save embedded dll
            Dim mystream As IO.Stream = asmTemp.GetManifestResourceStream(sAssemblyTitle)
            iSize = mystream.Length
            Dim buffer(iSize - 1) As Byte
            mystream.Position = 0
            mystream.Read(buffer, 0, iSize)
            Dim fs As New IO.FileStream(sFreeImageNetDll, IO.FileMode.CreateNew, IO.FileAccess.Write)
            fs.Write(buffer, 0, iSize)
            fs.Close() : fs = Nothing
        End If

        ' LoadFrom binds the wrapper from its file path. bFreeImageNetLoaded is True only when
        ' that produced an assembly.
        If File.Exists(sFreeImageNetDll) Then
            asmFreeImageNet = Reflection.Assembly.LoadFrom(sFreeImageNetDll)
        End If
        bFreeImageNetLoaded = TypeOf asmFreeImageNet Is Reflection.Assembly

        'Attempt to invoke the Freeimagenet static methods to convert image data to a bitmap.  If we fail to get the method info, it will be noted by the objects being set to null.
        Dim sNameSpaceTypeName As String = "FreeImageAPI.FreeImage"
        Dim oType As Type = Nothing
        Dim oMethod As System.Reflection.MethodInfo = Nothing

        If bFreeImageNetLoaded Then
            Dim oTypes As Type() = asmFreeImageNet.GetTypes

            ' Linear search by full type name; oType keeps the first match.
            For i As Integer = 0 To oTypes.Count - 1
                If oTypes(i).FullName = sNameSpaceTypeName Then
                    oType = oTypes(i)
                    Exit For
                End If
            Next

            'Retrieve static methods of type
            Dim oMethods As System.Reflection.MethodInfo() = oType.GetMethods
            ' Only single-parameter overloads are kept. LoadFromStream must take exactly a Stream,
            ' while GetBitmap is accepted with any single parameter type. When several overloads
            ' qualify, the last one returned by GetMethods wins.
            For i As Integer = 0 To oMethods.Count - 1
                oMethod = oMethods(i)
                If oMethod.Name = "LoadFromStream" Or oMethod.Name = "GetBitmap" Then
                    Dim oParInfo As System.Reflection.ParameterInfo() = oMethod.GetParameters
                    If oParInfo.Length = 1 Then
                        If oMethod.Name = "LoadFromStream" AndAlso oParInfo(0).ParameterType Is GetType(Stream) Then
                            mmLoadFromStream = oMethod

                        End If
                        If oMethod.Name = "GetBitmap" Then
                            mmGetBitmap = oMethod
                        End If
                    End If
                End If
            Next

        End If

        'Update Years
        Dim ms As MemoryStream = HttpRequestExec("http://api.sixteencolors.net/v0/year?rows=0")
        ' The year list is fetched synchronously on the UI thread. A failed request (ms is
        ' Nothing) and unreadable JSON both leave years as Nothing.
        Dim years() As sPackYear = Nothing
        If ms IsNot Nothing Then years = getYears(ms)
        If years Is Nothing Then
            MsgBox("Unable to connect to SixteenColors.net API", MsgBoxStyle.Exclamation, "No Connection")
            ' Leaving here keeps isLoading True, so the three list handlers ignore every later
            ' selection in this dialog.
            Exit Sub
        End If

        ' SelectedIndex -1 leaves no year chosen, so the user's first click starts the first pack
        ' fetch.
        lstYears.DataSource = Nothing
        lstYears.DataSource = years
        lstYears.SelectedIndex = -1
        lstYears.Refresh()

        txtNumYears.Text = years.Count
        txtNumYears.Refresh()

        ' Pg is placed over pview with the same bounds, so the text renderer and the image preview
        ' occupy the same area.
        Pg.Top = pview.Top
        Pg.Left = pview.Left
        Pg.Width = pview.Width
        Pg.Height = pview.Height

        ' From here on, selection changes in the three lists trigger network fetches.
        isLoading = False

    End Sub

    ''' <summary>
    ''' Wired to FormClosing in the constructor. ResetObjects(True) aborts any pending download and
    ''' blocks until the thumbnail threads have finished.
    ''' </summary>
    Private Sub me_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ResetObjects(True)
    End Sub
    ''' <summary>
    ''' Shared by both context menus. Focus returns to the form unless the menu closed because an
    ''' item was clicked.
    ''' </summary>
    Private Sub PackSelMenu_closed(sender As Object, e As ToolStripDropDownClosedEventArgs)
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then
            Me.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shared by both menus. Either menu is cancelled while PackFileUrl is empty, so saving a
    ''' single file is also unavailable until a pack's details have loaded.
    ''' </summary>
    Private Sub PackSelMenu_Opening(sender As Object, e As CancelEventArgs)

        Dim oMenuSender As ContextMenuStrip = TryCast(sender, ContextMenuStrip)
        Dim mousePos As Point = Control.MousePosition

        If oMenuSender IsNot Nothing Then
            If PackFileUrl = "" Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right click moves the selection to the item under the pointer before the menu opens, so
    ''' the menu acts on that item. Changing SelectedItem raises SelectedIndexChanged, which also
    ''' loads that pack's file list. IndexFromPoint returns -1 over empty space, and the selection
    ''' is then left alone.
    ''' </summary>
    Private Sub lstPacks_MouseDown(sender As Object, e As MouseEventArgs) Handles lstPacks.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim nItemIdx As Integer = lstPacks.IndexFromPoint(New Point(e.X, e.Y))
            If nItemIdx >= 0 Then
                lstPacks.SelectedItem = lstPacks.Items(nItemIdx)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same for files: selecting the item under the pointer also starts its preview through
    ''' lstItems_SelectedIndexChanged.
    ''' </summary>
    Private Sub lstItems_MouseDown(sender As Object, e As MouseEventArgs) Handles lstItems.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim nItemIdx As Integer = lstItems.IndexFromPoint(New Point(e.X, e.Y))
            If nItemIdx >= 0 Then
                lstItems.SelectedItem = lstItems.Items(nItemIdx)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Click handler for both save items. The case is chosen by the sender's Name, compared
    ''' case-insensitively, so the Name values set in the constructor must match these strings.
    ''' </summary>
    Private Sub PackSelMenuChildMenu_OnClick(sender As Object, e As EventArgs)


        Select Case sender.name.ToLower
            Case "selmnuSave".ToLower
                ' Saving a pack downloads the archive at PackFileUrl, which belongs to the pack
                ' whose details were last loaded, then hands the bytes to
                ' FileProcessing.WriteFile. The second element of its result is read as the saved
                ' path.
                If lstPacks.SelectedIndex <> -1 Then
                    Dim oPack As sPack = lstPacks.Items(lstPacks.SelectedIndex)
                    ' The placeholder row created by CreateLoadingPack cannot be saved.
                    If oPack.DisplayMember <> "loading..." Then
                        SaveFileDialog1.RestoreDirectory = True
                        SaveFileDialog1.FileName = oPack.filename
                        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK And PackFileUrl <> "" Then
                            Dim sURL As String = PackFileUrl
                            ' Download and write run synchronously on the UI thread. Any failure,
                            ' from the network or the disk, ends in the same error box.
                            Try
                                Dim myWebClient As New WebClient()
                                Dim myDataBuffer As Byte() = myWebClient.DownloadData(sURL)

                                Dim args() As String = FileProcessing.WriteFile(SaveFileDialog1.FileName, myDataBuffer, True, 0, False, True, False, 0, 100, 1, 1)
                                Dim oFi As New FileInfo(args(1))
                                If oFi.Exists = True Then
                                    MsgBox("Pack file saved at '" & oFi.FullName & "', Size:" & oFi.Length.ToString, MsgBoxStyle.OkOnly, "Pack Saved")
                                End If


                            Catch ex As exception
                                MsgBox("Error Saving Pack File.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Error")
                            End Try

                        End If


                    End If
                End If
            Case "selmnuItemSave".ToLower
                ' A single file needs a non-empty file_location. Its URL is the site root plus
                ' that location passed through URLENc, so spaces and other reserved characters
                ' become percent escapes.
                If lstItems.SelectedIndex <> -1 Then
                    Dim oPackFile As sPackFile = lstItems.Items(lstItems.SelectedIndex)
                    If oPackFile.DisplayMember <> "loading..." AndAlso oPackFile.file_location.ToString <> "" Then
                        SaveFileDialog1.RestoreDirectory = True
                        SaveFileDialog1.FileName = oPackFile.filename
                        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Dim sURL As String = "http://sixteencolors.net" & URLENc(oPackFile.file_location.ToString)

                            Try
                                Dim myWebClient As New WebClient()
                                Dim myDataBuffer As Byte() = myWebClient.DownloadData(sURL)

                                Dim args() As String = FileProcessing.WriteFile(SaveFileDialog1.FileName, myDataBuffer, True, 0, False, True, False, 0, 100, 1, 1)
                                Dim oFi As New FileInfo(args(1))
                                If oFi.Exists = True Then
                                    MsgBox("File saved at '" & oFi.FullName & "', Size:" & oFi.Length.ToString, MsgBoxStyle.OkOnly, "File Saved")
                                End If
                            Catch ex As exception
                                MsgBox("Error Saving File.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Error")
                            End Try

                        End If
                    End If
                End If
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' True only when the calling thread's hash code equals the one recorded in the constructor.
    ''' </summary>
    Public Function isMainThread() As Boolean
        If Thread.CurrentThread.GetHashCode = MainThreadID Then Return True
        Return False
    End Function

    Private Sub FormClosingEvent(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' Only the field is cleared. An assembly loaded with LoadFrom stays in the application
        ' domain until the process ends.
        If TypeOf asmFreeImageNet Is Reflection.Assembly Then asmFreeImageNet = Nothing

        If File.Exists(sFreeImageDll) Then
            Try
            Catch ex As Exception

            End Try
        End If
        If File.Exists(sFreeImageNetDll) Then
            Try
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs a delegate on the form's thread. Called from another thread, it queues itself through
    ''' Target.BeginInvoke, wrapped in a HandleCall that points back at FireAsync, and returns at
    ''' once. On the form's thread that re-entry takes the other branch and calls DynamicInvoke with
    ''' the same argument list.
    ''' </summary>
    Public Sub FireAsync(ByVal dlg As [Delegate], ByVal ParamArray pList As Object())
        If dlg IsNot Nothing Then
            Try
                If Not isMainThread() Then
                    Target.BeginInvoke(New HandleCall(AddressOf FireAsync), New Object() {dlg, pList})
                Else
                    dlg.DynamicInvoke(pList)
                End If
            Catch ex As Exception
                ' DynamicInvoke wraps anything the target throws in a TargetInvocationException,
                ' which derives from ApplicationException rather than SystemException, so failures
                ' inside the delegate are discarded here. Errors from BeginInvoke itself, such as
                ' calling before the window handle exists, are SystemExceptions and propagate.
                If TypeOf ex Is SystemException Then
                    Throw
                Else

                    ' Do nothing otherwise
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fetches a URL synchronously and returns the body as a new in-memory stream. StreamReader
    ''' decodes the text (UTF-8 unless a byte-order mark says otherwise), and it is re-encoded as
    ''' UTF-16 little-endian for the JSON readers below. Any failure returns Nothing, which every
    ''' caller checks before parsing.
    ''' </summary>
    Public Function HttpRequestExec(ByVal sUrl As String) As MemoryStream
        Try
            Dim M As MemoryStream

            Dim req As WebRequest = WebRequest.Create(sUrl)
            Dim response As WebResponse = req.GetResponse()
            Dim stream As Stream = response.GetResponseStream()
            Dim reader As New StreamReader(stream)
            M = New MemoryStream(System.Text.Encoding.Unicode.GetBytes(reader.ReadToEnd))

            reader.Close()
            reader.Dispose()

            Return M
        Catch ex As Exception

        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Deserialises a JSON array of years. A malformed body yields Nothing instead of throwing, and
    ''' the stream is closed in both cases, so callers must not read ms again.
    ''' </summary>
    Public Function getYears(ByRef ms As MemoryStream) As sPackYear()
        Dim oRet As sPackYear() = Nothing

        Dim obDCJSer As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(sPackYear()))
        Try
            oRet = obDCJSer.ReadObject(ms)
        Catch ex As Exception

        End Try

        ms.Close() : ms.Dispose()

        Return oRet
    End Function
    ''' <summary>
    ''' Same contract for the list of packs in one year.
    ''' </summary>
    Public Function getPacks(ByRef ms As MemoryStream) As sPack()
        Dim oRet As sPack() = Nothing

        Dim obDCJSer As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(sPack()))
        Try
            oRet = obDCJSer.ReadObject(ms)
        Catch ex As Exception

        End Try

        ms.Close() : ms.Dispose()

        Return oRet
    End Function
    ''' <summary>
    ''' Same contract for one pack's detail object, whose files feed lstItems and whose
    ''' pack_file_location feeds PackFileUrl.
    ''' </summary>
    Public Function getPackDetail(ByRef ms As MemoryStream) As sPackDetail
        Dim oRet As sPackDetail = Nothing

        Dim obDCJSer As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(sPackDetail))
        Try
            oRet = obDCJSer.ReadObject(ms)
        Catch ex As Exception

        End Try

        ms.Close() : ms.Dispose()

        Return oRet
    End Function


    ''' <summary>
    ''' Raises bCancelAll before the base handler runs, and stops a running ANSI animation so no
    ''' further frames are produced.
    ''' </summary>
    Private Sub btnMyCancel_Click(sender As Object, e As EventArgs) Handles btnMyCancel.Click
        bCancelAll = True
        If Not oAns Is Nothing AndAlso TypeOf oAns Is FileTypeANS Then
            CType(oAns, FileTypeANS).CancelAnimation()
        End If

        MyBase.btnCancel_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Placeholder row shown in lstPacks while a year's packs are fetched. The save and draw code
    ''' test for this "loading..." text.
    ''' </summary>
    Private Function CreateLoadingPack() As sPack
        Dim oRet As New sPack

        oRet.filename = "loading..."
        oRet.name = ""

        Return oRet
    End Function

    ''' <summary>
    ''' Placeholder row for lstItems; lstItemsDrawItem paints only the background for it.
    ''' </summary>
    Private Function CreateLoadingPackFile() As sPackFile
        Dim oRet As New sPackFile

        oRet.filename = "loading..."

        Return oRet
    End Function

    ''' <summary>
    ''' Loads the packs of the chosen year into lstPacks. It reads the shared cache when the cache
    ''' box is ticked and the year is present, and otherwise calls the API. A successful fetch is
    ''' cached even when the box is cleared, so ticking it later reuses that data.
    ''' </summary>
    Private Sub lstYears_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstYears.SelectedIndexChanged
        If isLoading Then Exit Sub

        ' Changing the year invalidates the pack archive URL, so the context menus stay closed
        ' until a pack is picked again.
        PackFileUrl = ""

        If CType(sender, ListBox).SelectedIndex <> -1 Then
            Dim packs As sPack() = Nothing
            Dim oYear As sPackYear = CType(sender, ListBox).Items(CType(sender, ListBox).SelectedIndex)
            ' DataSource must be cleared before Items.Clear and Items.Add, because a ListBox bound
            ' to a data source refuses direct changes to its Items collection.
            lstPacks.DataSource = Nothing
            lstPacks.Items.Clear()

            If chkUseCache.Checked And dictCacheYears.ContainsKey(oYear.year) Then
                lstPacks.SuspendLayout()
                packs = dictCacheYears(oYear.year)
                lstPacks.DataSource = packs
                lstPacks.ValueMember = "ValueMember"
                lstPacks.DisplayMember = "DisplayMember"
                lstPacks.ResumeLayout(True)
                lstPacks.Refresh()
            Else
                ' The placeholder is added to Items while the list is unbound. DisplayMember is
                ' set so it renders through the same property as the real rows.
                lstPacks.Items.Add(CreateLoadingPack)
                lstPacks.ValueMember = "ValueMember"
                lstPacks.DisplayMember = "DisplayMember"
                lstPacks.Refresh()


                ' Messages are pumped only when GetInputState reports queued mouse or keyboard
                ' input, so pending clicks are handled before the UI thread blocks on the HTTP
                ' call below. Refresh above has already painted the placeholder.
                If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

                lstPacks.SuspendLayout()
                Dim ms As MemoryStream = HttpRequestExec("http://api.sixteencolors.net/v0/year/" & oYear.year.ToString & "?rows=0")
                If Not ms Is Nothing Then packs = getPacks(ms)
                If Not packs Is Nothing Then

                    ' A year is cached only once. A later fetch of the same year, made with the
                    ' cache box cleared, replaces the list shown but not the cached array.
                    If Not dictCacheYears.ContainsKey(oYear.year) Then dictCacheYears.Add(oYear.year, packs)

                    lstPacks.Items.Clear()
                    lstPacks.DataSource = packs
                    lstPacks.ValueMember = "ValueMember"
                    lstPacks.DisplayMember = "DisplayMember"
                    lstPacks.ResumeLayout(True)
                    lstPacks.Refresh()
                Else
                    ' When the API cannot be reached or returns unreadable data, the placeholder
                    ' stays in the list and the pack count is not updated.
                    MsgBox("Unable to connect to SixteenColors.net API", MsgBoxStyle.Exclamation, "No Connection")
                    Exit Sub
                End If
            End If


            ' Count of the array now bound, whichever branch supplied it.
            txtNumPacks.Text = packs.Count
            txtNumPacks.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected pack's detail: the file list into lstItems and the archive URL into
    ''' PackFileUrl. On the first selection of a pack during this program run, it also starts a
    ''' background thread for its thumbnails.
    ''' </summary>
    Private Sub lstPacks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPacks.SelectedIndexChanged
        If isLoading Then Exit Sub

        If CType(sender, ListBox).SelectedIndex <> -1 Then
            Dim files() As sPackFile = Nothing
            Dim oPack As sPack = CType(sender, ListBox).Items(CType(sender, ListBox).SelectedIndex)

            Dim oPackDetail As sPackDetail = Nothing
            Dim bThumbsProcThr As Boolean = False

            CurrentPack = oPack.name

            ' The stats entry is claimed under a lock before any network work. Only the first
            ' selection of a given pack sets bThumbsProcThr, even if the pack is picked again
            ' while its thumbnails are still being processed.
            SyncLock dictCachePackThumsStats
                If Not dictCachePackThumsStats.ContainsKey(oPack.name) Then
                    dictCachePackThumsStats.Add(oPack.name, 0)
                    bThumbsProcThr = True
                End If
            End SyncLock

            lstItems.DataSource = Nothing
            PackFileUrl = ""
            lstItems.Items.Clear()

            ' Cache hit: the file list comes straight from dictCachePacks. The thumbnail thread is
            ' started only from the network branch below.
            If chkUseCache.Checked And dictCachePacks.ContainsKey(oPack.name) Then
                lstItems.SuspendLayout()
                oPackDetail = dictCachePacks(oPack.name)
                PackFileUrl = "http://sixteencolors.net" & URLENc(oPackDetail.pack_file_location)
                files = oPackDetail.files

                txtnumItems.Text = files.Count
                txtnumItems.Refresh()


                lstItems.DataSource = files
                lstItems.ValueMember = "ValueMember"
                lstItems.DisplayMember = "DisplayMember"
                lstItems.ResumeLayout(True)
                lstItems.Refresh()

            Else
                lstItems.SuspendLayout()
                lstItems.Items.Add(CreateLoadingPackFile)
                lstItems.ValueMember = "ValueMember"
                lstItems.DisplayMember = "DisplayMember"
                lstItems.ResumeLayout()
                lstItems.Invalidate() : lstItems.Refresh()

                ' Flushes queued input, then runs a full message pump through a
                ' WindowsFormsApplicationBase instance before the synchronous pack request blocks
                ' the UI thread.
                If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                Dim o As New WindowsFormsApplicationBase
                o.DoEvents()

                lstItems.SuspendLayout()
                ' The pack name is escaped with URLEncParamValue, which escapes everything except
                ' ASCII letters and digits. For example, "x-y.z" is sent as "x%2Dy%2Ez".
                Dim ms As MemoryStream = HttpRequestExec("http://api.sixteencolors.net/v0/pack/" & URLEncParamValue(oPack.name) & "?rows=0")
                If Not ms Is Nothing Then oPackDetail = getPackDetail(ms)
                If Not oPackDetail Is Nothing Then

                    PackFileUrl = "http://sixteencolors.net" & URLENc(oPackDetail.pack_file_location)

                    ' As with years, only the first detail fetched for a pack is cached.
                    If Not dictCachePacks.ContainsKey(oPack.name) Then dictCachePacks.Add(oPack.name, oPackDetail)

                    files = oPackDetail.files


                    txtnumItems.Text = files.Count
                    txtnumItems.Refresh()

                    lstItems.Items.Clear()

                    lstItems.DataSource = files
                    lstItems.ValueMember = "ValueMember"
                    lstItems.DisplayMember = "DisplayMember"
                    lstItems.ResumeLayout(True)
                    lstItems.Refresh()


                    ' The thread is a background thread, so it does not keep the process alive.
                    ' Its Name is the pack name, which RemoveFinishedThread searches for. It is
                    ' registered under the list lock before Start, so ResetObjects cannot miss it.
                    ' It receives the file array and pack name as one Object array.
                    If bThumbsProcThr Then
                        Dim thr As New Threading.Thread(AddressOf ProcThumbs)
                        thr.IsBackground = True
                        thr.Name = oPack.name 'packName
                        thr.Priority = Threading.ThreadPriority.AboveNormal
                        SyncLock lstThreads
                            lstThreads.Add(thr)
                        End SyncLock
                        thr.Start(New Object() {files, oPack.name})
                    End If

                Else
                    ' On failure the loading placeholder remains and PackFileUrl stays empty.
                    MsgBox("Unable to connect to SixteenColors.net API", MsgBoxStyle.Exclamation, "No Connection")
                    Exit Sub
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Called from ProcThumbs on the worker thread itself, not marshalled to the form, so it can
    ''' empty lstThreads while the UI thread waits in ResetObjects. A cancelled run also removes the
    ''' pack's stats entry, so the next selection starts the thumbnails again.
    ''' </summary>
    Private Sub RemoveFinishedThread(ByVal packname As String, ByVal bCancelled As Boolean)
        ' The first thread with this name is removed. Names are pack names, and a pack gets only
        ' one thread while its stats entry exists.
        Dim idx As Integer = lstThreads.FindIndex(Function(t) t.Name.Equals(packname))
        If idx <> -1 Then
            Try
                SyncLock lstThreads
                    lstThreads.RemoveAt(idx)
                End SyncLock
            Catch ex As Exception

            End Try

            If bCancelled Then
                Try
                    SyncLock dictCachePackThumsStats
                        dictCachePackThumsStats.Remove(packname)
                    End SyncLock
                Catch ex As Exception

                End Try
            End If
        End If

    End Sub
    ''' <summary>
    ''' Worker entry point. Para is the Object array {files, pack name} built in
    ''' lstPacks_SelectedIndexChanged.
    ''' </summary>
    Private Sub ProcThumbs(ByVal Para As Object)
        Dim oFiles() As sPackFile = Para(0)
        Dim sPackName As String = Para(1)

        Dim bCancelled As Boolean = False

        ' A producer task queues one ThumbItem per file, with its list index, and then calls
        ' CompleteAdding. That ends the consumer's GetConsumingEnumerable loop once the queue
        ' drains. WaitAll holds this thread until both tasks end, and their exceptions are
        ' swallowed.
        Using cb As New BlockingCollection(Of ThumbItem)
            Using t1 As Task = Task.Factory.StartNew(Sub()
                                                         For i = 0 To oFiles.Length - 1
                                                             cb.Add(New ThumbItem(oFiles(i), i))
                                                         Next
                                                         cb.CompleteAdding()
                                                     End Sub)
                Using t2 As Task = Task.Factory.StartNew(Sub()
                                                             For Each pi In cb.GetConsumingEnumerable
                                                             Next
                                                         End Sub)


                    Try
                        Task.WaitAll(t1, t2)

                    Catch ex As Exception

                    End Try


                End Using
            End Using
        End Using

        ' bCancelled is not changed in this method, so the stats entry survives and the pack is
        ' not processed again on later selections.
        RemoveFinishedThread(sPackName, bCancelled)
    End Sub

    ''' <summary>
    ''' Repaints one row of lstItems through lstItemsDrawItem, or invalidates the whole list when
    ''' idx is -1 or past the end. The row state includes Selected when it is the current selection.
    ''' The draw goes through FireAsync so a worker thread can request it.
    ''' </summary>
    Private Sub RefreshList(ByVal idx As Integer)

        If idx <> -1 And idx < lstItems.Items.Count Then
            Dim dra As New DrawItemEventArgs(Drawing.Graphics.FromHwnd(lstItems.Handle), lstItems.Font, lstItems.GetItemRectangle(idx), idx, CType(DrawItemState.NoAccelerator Or DrawItemState.NoFocusRect Or IIf(lstItems.SelectedIndex = idx, DrawItemState.Selected, 0), DrawItemState))
            Dim rm As New delDrawListItem(AddressOf lstItemsDrawItem)

            FireAsync(rm, New Object() {lstItems, dra})
        Else
            lstItems.Invalidate() 'take whole area
        End If

        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Owner-draw handler for lstItems rows: a thumbnail box at the left and the file name to its
    ''' right. For bounds at (0,0) sized 400x114, the box lands at (2,2) sized 173x110, matching the
    ''' blank thumbnail bitmap, and the text rectangle starts at x 178 with width 222.
    ''' </summary>
    Private Sub lstItemsDrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        Dim nIdx As Integer = e.Index

        e.DrawBackground()

        ' Late-bound assignment on whichever control raised the event.
        sender.cursor = Cursors.Hand

        If nIdx <> -1 Then
            Dim oPackFile As sPackFile = lstItems.Items(nIdx)

            ' Placeholder rows get only the background.
            If oPackFile.filename <> "loading..." Then
                Dim sFileName As String = oPackFile.filename
                Dim r As Rectangle = e.Bounds

                Dim cbThumb As New Bitmap(173, 110)
                Dim sCacheKey As String = oPackFile.pack.name & "|" & sFileName

                ' A missing cache entry leaves the blank 173x110 bitmap, so the black box shows
                ' empty.
                If dictCacheItemThumbs.ContainsKey(sCacheKey) Then cbThumb = dictCacheItemThumbs.Item(sCacheKey)

                Dim rThumb As Rectangle = e.Bounds

                rThumb.X += 2
                rThumb.Y += 2
                rThumb.Width = 173
                rThumb.Height -= 4


                Dim c As Color = Color.Black

                Using oBrush As New SolidBrush(c)
                    e.Graphics.FillRectangle(oBrush, rThumb)
                End Using

                e.Graphics.DrawRectangle(SystemPens.ControlLight, rThumb)

                If cbThumb IsNot Nothing Then
                    ' The source rectangle has the box's own size, so a larger thumbnail is
                    ' cropped from its top-left corner rather than scaled.
                    Dim rSrc As New Rectangle(0, 0, rThumb.Width, rThumb.Height)
                    e.Graphics.DrawImage(cbThumb, rThumb, rSrc, GraphicsUnit.Pixel)
                End If

                r.X += 178
                r.Width -= 178

                ' Print text
                Dim b As Brush
                ' The text colour follows the selection state, so the name stays readable on the
                ' highlight drawn by DrawBackground.
                If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                    b = SystemBrushes.HighlightText
                Else
                    b = SystemBrushes.ControlText
                End If

                e.Graphics.DrawString(sFileName, e.Font, b, r)


            End If


        End If

        If (e.State And DrawItemState.Focus) = DrawItemState.Focus Then
            e.DrawFocusRectangle()
        End If
    End Sub

    ''' <summary>
    ''' Downloads an image synchronously and decodes it with colour management on; any failure
    ''' returns Nothing. The MemoryStream is left open because GDI+ needs a Bitmap's source stream
    ''' to stay alive for the bitmap's lifetime.
    ''' </summary>
    Public Shared Function GetBitMapFromURL(ByVal sURL As String) As Bitmap
        Try
            Dim myWebClient As New WebClient()
            Dim myDataBuffer As Byte() = myWebClient.DownloadData(sURL)

            Dim oRet As Bitmap

            ' Build a memory Stream
            Dim stream As New MemoryStream(myDataBuffer)

            'make a new bitmap
            oRet = New Bitmap(stream, True)

            Return oRet
        Catch ex As Exception

        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Copies a WPF BitmapSource into an unmanaged block of height*stride bytes and wraps it in a
    ''' 1-bit indexed Bitmap. It returns a copy made with New Bitmap(btm), so the unmanaged block
    ''' can be freed in Finally while the returned bitmap owns its own pixels.
    ''' </summary>
    Public Shared Function BitmapSourceToBitmap2(ByVal srs As System.Windows.Media.Imaging.BitmapSource) As System.Drawing.Bitmap
        Dim width As Integer = srs.PixelWidth
        Dim height As Integer = srs.PixelHeight
        Dim stride As Integer = width * ((srs.Format.BitsPerPixel + 7) / 8)
        Dim ptr As IntPtr = IntPtr.Zero
        Try
            ptr = Runtime.InteropServices.Marshal.AllocHGlobal(height * stride)

            srs.CopyPixels(New System.Windows.Int32Rect(0, 0, width, height), ptr, height * stride, _
            stride)
            Using btm As Bitmap = New Bitmap(width, height, stride, _
              Imaging.PixelFormat.Format1bppIndexed, ptr)

                ' Clone the bitmap so that we can dispose it and
                ' release the unmanaged memory at ptr
                Return New Bitmap(btm)
            End Using
        Finally
            If ptr <> IntPtr.Zero Then
                Runtime.InteropServices.Marshal.FreeHGlobal(ptr)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Percent-encodes a URL or path character by character. sSearchStr is indexed by character
    ''' code minus 32, covering space (32) through tilde (126). Entries holding the character itself
    ''' leave it unchanged, and the others replace it with an escape. The optional flags decide
    ''' whether '#', ':', '@', '=', '?' and '&amp;' stay literal.
    ''' </summary>
    Public Shared Function URLENc(ByVal URI As String, Optional ByVal bHasHash As Boolean = False, Optional ByVal bHasAuth As Boolean = False, Optional ByVal bHasURLParams As Boolean = False) As String
        Dim sSearchStr() As String = { _
                           "%20", _
                           "%21", _
                           "%22", _
                           "#", _
                           "%24", _
                           "%25", _
                           "&", _
                           "%27", _
                           "%28", _
                           "%29", _
                           "%2A", _
                           "+", _
                           "%2C", _
                           "-", _
                           ".", _
                           "/", _
                           "0", _
                           "1", _
                           "2", _
                           "3", _
                           "4", _
                           "5", _
                           "6", _
                           "7", _
                           "8", _
                           "9", _
                           ":", _
                           "%3B", _
                           "%3C", _
                           "=", _
                           "%3E", _
                           "?", _
                           "@", _
                           "A", _
                           "B", _
                           "C", _
                           "D", _
                           "E", _
                           "F", _
                           "G", _
                           "H", _
                           "I", _
                           "J", _
                           "K", _
                           "L", _
                           "M", _
                           "N", _
                           "O", _
                           "P", _
                           "Q", _
                           "R", _
                           "S", _
                           "T", _
                           "U", _
                           "V", _
                           "W", _
                           "X", _
                           "Y", _
                           "Z", _
                           "%5B", _
                           "%5C", _
                           "%5D", _
                           "%5E", _
                           "_", _
                           "%60", _
                           "a", _
                           "b", _
                           "c", _
                           "d", _
                           "e", _
                           "f", _
                           "g", _
                           "h", _
                           "i", _
                           "j", _
                           "k", _
                           "l", _
                           "m", _
                           "n", _
                           "o", _
                           "p", _
                           "q", _
                           "r", _
                           "s", _
                           "t", _
                           "u", _
                           "v", _
                           "w", _
                           "x", _
                           "y", _
                           "z", _
                           "%7B", _
                           "%7C", _
                           "%7D", _
                           "%7E" _
                        }
        Dim bIsAbsolute As Boolean = isAbsoluteURI(URI)
        ' Index 3 is '#' (code 35); it stays literal only when the caller says the URL carries a
        ' fragment.
        If Not bHasHash Then sSearchStr(3) = "%23"
        ' Index 32 is '@' (code 64) and index 26 is ':' (code 58). Without bHasAuth, '@' is always
        ' escaped. ':' is escaped only when isAbsoluteURI rejects the string, so a full http
        ' address keeps its scheme colon while a relative path has any colon escaped.
        If Not bHasAuth Then
            If Not bIsAbsolute Then
                sSearchStr(26) = "%3A"
            End If
            sSearchStr(32) = "%40"
        End If
        ' Indexes 29, 31 and 6 are '=', '?' and '&' (codes 61, 63 and 38). All three are escaped
        ' unless the caller says the URL carries a query string.
        If Not bHasURLParams Then
            sSearchStr(29) = "%3D"
            sSearchStr(31) = "%3F"
            sSearchStr(6) = "%26"
        End If
        ' '%' (index 5) is replaced first and skipped in the loop. Every escape the loop inserts
        ' starts with '%' and would otherwise be escaped a second time. For example, "a%b c"
        ' becomes "a%25b%20c".
        URI = Replace(URI, "%", sSearchStr(5))
        For i As Integer = 0 To sSearchStr.Length - 1
            If i <> 5 Then URI = Replace(URI, CType(Chr(i + 32), String), sSearchStr(i))
        Next i

        'Now replace extended chars, NOTE: They may appear different in different editors ...
        For i As Integer = 127 To 255
            ' Codes 127 to 255 become "%" plus the upper-case hex of i, so 127 gives "%7F". Chr
            ' maps codes above 127 through the current ANSI code page.
            URI = Replace(URI, Chr(i), "%" & Hex(i).ToString.ToUpper)
        Next

        Return URI
    End Function
    ''' <summary>
    ''' Stricter encoder for a single value. Only ASCII letters and digits pass through; every other
    ''' printable ASCII character, including '-', '.', '_' and '/', is escaped. It applies the same
    ''' '%'-first rule and the same pass over codes 127 to 255 as URLENc.
    ''' </summary>
    Public Shared Function URLEncParamValue(ByVal URI As String) As String
        Dim sSearchStr() As String = { _
                                    "%20", _
                                    "%21", _
                                    "%22", _
                                    "%23", _
                                    "%24", _
                                    "%25", _
                                    "%26", _
                                    "%27", _
                                    "%28", _
                                    "%29", _
                                    "%2A", _
                                    "%2B", _
                                    "%2C", _
                                    "%2D", _
                                    "%2E", _
                                    "%2F", _
                                    "0", _
                                    "1", _
                                    "2", _
                                    "3", _
                                    "4", _
                                    "5", _
                                    "6", _
                                    "7", _
                                    "8", _
                                    "9", _
                                    "%3A", _
                                    "%3B", _
                                    "%3C", _
                                    "%3D", _
                                    "%3E", _
                                    "%3F", _
                                    "%40", _
                                    "A", _
                                    "B", _
                                    "C", _
                                    "D", _
                                    "E", _
                                    "F", _
                                    "G", _
                                    "H", _
                                    "I", _
                                    "J", _
                                    "K", _
                                    "L", _
                                    "M", _
                                    "N", _
                                    "O", _
                                    "P", _
                                    "Q", _
                                    "R", _
                                    "S", _
                                    "T", _
                                    "U", _
                                    "V", _
                                    "W", _
                                    "X", _
                                    "Y", _
                                    "Z", _
                                    "%5B", _
                                    "%5C", _
                                    "%5D", _
                                    "%5E", _
                                    "%5F", _
                                    "%60", _
                                    "a", _
                                    "b", _
                                    "c", _
                                    "d", _
                                    "e", _
                                    "f", _
                                    "g", _
                                    "h", _
                                    "i", _
                                    "j", _
                                    "k", _
                                    "l", _
                                    "m", _
                                    "n", _
                                    "o", _
                                    "p", _
                                    "q", _
                                    "r", _
                                    "s", _
                                    "t", _
                                    "u", _
                                    "v", _
                                    "w", _
                                    "x", _
                                    "y", _
                                    "z", _
                                    "%7B", _
                                    "%7C", _
                                    "%7D", _
                                    "%7E" _
                                    }
        URI = Replace(URI, "%", sSearchStr(5))
        For i As Integer = 0 To sSearchStr.Length - 1
            If i <> 5 Then URI = Replace(URI, CType(Chr(i + 32), String), sSearchStr(i))
        Next i


        'Now replace extended chars, NOTE: They may appear different in different editors ...
        For i As Integer = 127 To 255
            URI = Replace(URI, Chr(i), "%" & Hex(i).ToString.ToUpper)
        Next

        Return URI
    End Function

    ''' <summary>
    ''' True for strings that start with http, https, ftp or file, followed by "://" and a host of
    ''' at least two dot-separated parts, matched case-insensitively. URLENc uses it to decide
    ''' whether ':' may stay literal.
    ''' </summary>
    Public Shared Function isAbsoluteURI(ByVal sURL As String) As Boolean
        'Search for things like
        'http://microsoft.web
        'ftp://203.0.113.1
        Dim re As New System.Text.RegularExpressions.Regex("^(http|ftp|https|file):\/\/[\w\-_]+(\.[\w\-_]+)+([\w\-\.,@?^=%&amp;:/~\+#]*[\w\-\@?^=%&amp;/~\+#])?$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Return re.IsMatch(sURL)

    End Function

    ''' <summary>
    ''' Tears down the current preview. It stops and frees any playing module, drops the ANSI reader
    ''' and its handlers, and hides Pg. It then shows the Loading image in normal use, or, when the
    ''' form is closing, aborts the pending request and waits for the thumbnail threads.
    ''' </summary>
    Private Sub ResetObjects(Optional ByVal bClosing As Boolean = False)
        chkAudioOn.Visible = False

        ' The BassMOD.Net assembly is loaded from the embedded resource bytes on every call, and
        ' its classes are instantiated through reflection. The calls below are late-bound on that
        ' instance.
        Dim asmBass As Reflection.Assembly = Reflection.Assembly.Load(My.Resources.BassMOD_Net)
        Dim BassMOD As Object = asmBass.CreateInstance("Un4seen.BassMOD.BassMOD", False, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.InvokeMethod, Nothing, Nothing, Nothing, Nothing)
        Dim MusicPlayer As Object = asmBass.CreateInstance("Un4seen.BassMOD.BASSMusic", False, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.InvokeMethod, Nothing, Nothing, Nothing, Nothing)


        ' Same stop-and-free sequence as the module branch of FinalizeHTTPRequest, so a new file
        ' never plays over the previous track.
        If BassPlayHandle <> -1 Then
            BassMOD.BASSMOD_MusicStop()
            BassMOD.BASSMOD_MusicFree(BassPlayHandle)
            BassPlayHandle = -1
        End If
        m_TrackID = -1
        NFOModHandle = -1 'give invalid value

        oMusic = Nothing

        ' An animated ANS reader that is still loading or saving is cancelled before its
        ' FrameCreated and LoadFinished handlers are removed, so no further frames reach the form.
        If Not oAns Is Nothing Then
            If TypeOf oAns Is FileTypeANS Then
                If CType(oAns, FileTypeANS).CreateFrames Then
                    If CType(oAns, FileTypeANS).State = eStatus.Loading Or CType(oAns, FileTypeANS).State = eStatus.Saving Then
                        CType(oAns, FileTypeANS).CancelAnimation()
                    End If
                    RemoveHandler CType(oAns, FileTypeANS).FrameCreated, AddressOf FrameUpd
                    RemoveHandler CType(oAns, FileTypeANS).LoadFinished, AddressOf LoadFinished

                End If
            End If
            oAns = Nothing
        End If
        If Pg.Visible Then
            Pg.Visible = False
        End If
        ' Invalidate schedules the Loading image to paint; messages are pumped only if input is
        ' already queued.
        If Not bClosing Then
            pview.Image = My.Resources.Loading
            pview.Invalidate()
            If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
        Else
            If reqResult IsNot Nothing Then
                Try
                    ' The abort goes through the WebRequestState held in the result's AsyncState;
                    ' any failure is ignored.
                    CType(reqResult.AsyncState, WebRequestState).Abort(reqState)
                Catch ex As Exception

                End Try
            End If

            ' bCancelAll is raised, then the UI thread sleeps in 50 ms steps until every thread
            ' has removed itself through RemoveFinishedThread. The form does not respond during
            ' that wait.
            If lstThreads.Count > 0 Then
                bCancelAll = True


                While lstThreads.Count > 0
                    Threading.Thread.Sleep(50)
                End While

            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts an asynchronous download. FinalizeHTTPRequest is passed as the completion callback
    ''' and FrameUpdExtended as the frame callback, together with the file type and extension that
    ''' FinalizeHTTPRequest later reads from the state's Obj array in that order.
    ''' </summary>
    Private Sub InitWebRequest(ByVal URL As String, ByVal nType As eFileTypes, ByVal sExt As String)
        Dim h As New delFinalizeHTPP(AddressOf FinalizeHTTPRequest)
        Dim f As New WebRequestState.delFrameUpdate(AddressOf FrameUpdExtended)
        HttpWebRequest_BeginGetResponse.Main(URL, nType, sExt, h, Me, f)
    End Sub

    ''' <summary>
    ''' Keeps Pg at the top-left of its container and the same size as pview after every resize.
    ''' </summary>
    Private Sub pViewResize(sender As Object, e As EventArgs) Handles pview.Resize
        Pg.Location = New Drawing.Point(0, 0)
        Pg.Size = New Drawing.Point(pview.Width, pview.Height)
    End Sub

    ''' <summary>
    ''' Completion handler for downloads started by InitWebRequest; state.Obj holds {file type,
    ''' extension}. Each outcome is reported through state.TriggerFrameUpdateEvent as a rendered
    ''' image, raw bytes or the error image. A body of one byte or less produces nothing.
    ''' </summary>
    Public Sub FinalizeHTTPRequest(ByVal state As WebRequestState)
        Try

            If state.Bytes.Length > 1 Then
                Dim bhasframes As Boolean = False
                Dim oFilterArray() As Byte = state.Bytes
                Dim nCallType As eFileTypes = CType(CType(state.Obj, Object())(0), eFileTypes)
                Dim sExt As String = CType(state.Obj, Object())(1).ToString.ToLower

                Dim bAnimate As Boolean = False
                Dim sURL As String = state.URL
                ' Download URLs may end in "/download". Those 9 characters are cut before taking
                ' the file name, so ".../a.ans/download" yields "a.ans".
                If Strings.Right(sURL, 9) = "/download" Then sURL = Strings.Left(sURL, sURL.Length - 9)
                Dim sFileName As String = If(sURL <> "", IO.Path.GetFileName(sURL), "")

                Select Case nCallType
                    Case eFileTypes.atText, _
                         eFileTypes.atASCII, _
                         eFileTypes.atAnsi, _
                         eFileTypes.atXBin, _
                         eFileTypes.atCIA, _
                         eFileTypes.atBIN, _
                         eFileTypes.atIDF, _
                         eFileTypes.atADF, _
                         eFileTypes.atTND, _
                         eFileTypes.atPCB, _
                         eFileTypes.atAVatar, _
                         eFileTypes.atNFO
                        ' Given the length check above, every text-family file counts as having
                        ' frames while animation mode is on.
                        If bchkAnimationMode And oFilterArray.Length > 0 Then
                            bhasframes = True
                            bAnimate = bhasframes
                        End If

                        Try
                            Dim oCanvas As Bitmap = Nothing

                            ' The extension picks the reader. ".bin" gets a 160-column reader,
                            ' ".pcb" and ".wc3" an 80-column PCB reader, and any extension not
                            ' listed falls through to the 80-column ANSI reader.
                            If sExt = ".bin" Then
                                oAns = New FileTypeBIN(160)
                            ElseIf sExt = ".pcb" Or sExt = ".wc3" Then
                                oAns = New FileTypePCB(80)
                            ElseIf sExt = ".tnd" Then
                                oAns = New FileTypeTND
                            ElseIf sExt = ".xb" Or sExt = ".xbin" Then
                                oAns = New FileTypeXBIN
                            ElseIf sExt = ".idf" Then
                                oAns = New FileTypeIDF
                            ElseIf sExt = ".adf" Then
                                oAns = New FileTypeADF
                            ElseIf sExt = ".avt" Then
                                oAns = New FileTypeAVT
                            ElseIf sExt = ".wc2" Then
                                oAns = New FileTypeWC2
                            Else '.ans should follow
                                oAns = New FileTypeANS(80)

                                ' Only the ANSI reader animates. It emits FrameCreated at the
                                ' configured 14400 bps and 15 fps, and LoadFinished detaches the
                                ' frame handler at the end.
                                If bchkAnimationMode And bhasframes Then
                                    CType(oAns, FileTypeANS).CreateFrames = True
                                    oAns.BPS = 14400
                                    oAns.FPS = 15.0F
                                    AddHandler CType(oAns, FileTypeANS).FrameCreated, AddressOf FrameUpd
                                    AddHandler CType(oAns, FileTypeANS).LoadFinished, AddressOf LoadFinished
                                End If

                            End If

                            ' In the animated case, oAns stays set so cancel and ResetObjects can
                            ' stop it, and frames arrive through FrameUpd. Otherwise the finished
                            ' screen page is rendered once to a bitmap, a clone is sent so the
                            ' original can be disposed here, and oAns is dropped.
                            If bchkAnimationMode And bhasframes And TypeOf oAns Is FileTypeANS Then
                                oAns.Load(oFilterArray)
                            Else
                                oAns.Load(oFilterArray)
                                oCanvas = oFntMgr.ScreenCharPageToBitmap(oAns.ScreenCanvas)
                                state.TriggerFrameUpdateEvent(oCanvas.Clone, False)
                                oCanvas.Dispose()
                                oCanvas = Nothing

                                oAns = Nothing
                            End If

                        Catch ex As Exception
                            state.TriggerFrameUpdateEvent(My.Resources.ErrorLoadingFile, False)
                        End Try

                    ' Tracker module: the BassMOD.Net assembly is loaded and instantiated through
                    ' reflection, the same way as in ResetObjects.
                    Case eFileTypes.atModule
                        Console.WriteLine("Module: " & sFileName)
                        Dim asmBass As Reflection.Assembly = Reflection.Assembly.Load(My.Resources.BassMOD_Net)
                        Dim BassMOD As Object = asmBass.CreateInstance("Un4seen.BassMOD.BassMOD", False, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.InvokeMethod, Nothing, Nothing, Nothing, Nothing)
                        Dim MusicPlayer As Object = asmBass.CreateInstance("Un4seen.BassMOD.BASSMusic", False, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.InvokeMethod, Nothing, Nothing, Nothing, Nothing)

                        Try
                            ' A track already playing is stopped and freed. Otherwise, on first
                            ' use, the device is initialised with device -1 at 44100 Hz, and
                            ' BassDevice becomes 1 on success. A failed init leaves BassDevice at
                            ' -1 and the error image is shown.
                            If BassPlayHandle <> -1 Then
                                BassMOD.BASSMOD_MusicStop()
                                BassMOD.BASSMOD_MusicFree(BassPlayHandle)
                                BassPlayHandle = -1
                            ElseIf BassDevice = -1 Then
                                If BassMOD.BASSMOD_Init(BassDevice, 44100, 0) Then BassDevice = 1
                            End If

                            If BassDevice <> -1 Then
                                ' The frame event carries True, so UpdFrameAndAudio reveals the
                                ' mute checkbox together with the placeholder image.
                                state.TriggerFrameUpdateEvent(My.Resources.PlayingTrackerMusic, True)
                                oMusic = oFilterArray
                                ' The loop flag is read from the BASSMusic instance, so the module
                                ' repeats until it is stopped.
                                BassPlayHandle = BassMOD.BASSMOD_MusicLoad(oMusic, 0, oMusic.Length, MusicPlayer.BASS_MUSIC_LOOP)
                                BassMOD.BASSMOD_MusicPlayEx(0, 0, True)

                                ' Unmuted: the volume climbs one step per roughly 10 ms up to 100,
                                ' so starting from 0 takes about one second, and the current
                                ' thread blocks on each short wait task. Muted: the volume goes
                                ' straight to 0.
                                If Not bchkAudioOn Then
                                    Dim VolOff As Integer = 100
                                    Dim VolOn As Integer = BassMOD.BASSMOD_GetVolume
                                    While VolOn < VolOff
                                        VolOn += 1
                                        If VolOn > VolOff Then VolOn = VolOff
                                        If Not BassMOD.BASSMOD_SetVolume(VolOn) Then
                                            Console.WriteLine("BASS:Error Setting Volume")
                                        End If

                                        Dim t5 As Task = Task.Factory.StartNew(Sub()
                                                                                   Thread.Sleep(10)
                                                                               End Sub)

                                        Task.WaitAll(New Task() {t5})
                                    End While
                                Else
                                    BassMOD.BASSMOD_SetVolume(0)
                                End If
                            Else
                                state.TriggerFrameUpdateEvent(My.Resources.ErrorLoadingFile, False)
                            End If
                        Catch ex As Exception
                            state.TriggerFrameUpdateEvent(My.Resources.ErrorLoadingFile, False)
                        End Try

                    ' GIF bytes are passed on unchanged; UpdFrameAndAudio turns a byte array into
                    ' a bitmap.
                    Case eFileTypes.atGIF
                        Try
                            state.TriggerFrameUpdateEvent(oFilterArray, False)
                        Catch ex As Exception
                            state.TriggerFrameUpdateEvent(My.Resources.ErrorLoadingFile, False)
                        End Try

                    ' Other graphics go through FreeImage via the reflected methods. The bytes are
                    ' written to a temp file, reopened as a stream, loaded and converted with
                    ' GetBitmap, and a clone is sent so the FreeImage result can be disposed.
                    Case eFileTypes.atGraphic
                        Try
                            Dim sTEMP As String = ""
                            ' With an empty file name, sTEMP stays "", File.Exists returns False
                            ' and the error image is sent.
                            If sFileName <> "" Then
                                sTEMP = Path.GetTempFileName()
                                File.WriteAllBytes(sTEMP, oFilterArray)
                            End If

                            If File.Exists(sTEMP) Then

                                Dim oObj As Object = Nothing

                                'Attempt a Load via Freeimage.net static objects
                                If Not mmLoadFromStream Is Nothing And Not mmGetBitmap Is Nothing Then
                                    Dim oStream As FileStream = File.OpenRead(sTEMP)
                                    oParams = New Object() {oStream}
                                    Dim oObj2 As Object = mmLoadFromStream.Invoke(Nothing, oParams)
                                    If Not oObj2 Is Nothing Then
                                        oParams = New Object() {oObj2}
                                        oObj2 = mmGetBitmap.Invoke(Nothing, oParams)
                                        If Not oObj2 Is Nothing Then
                                            state.TriggerFrameUpdateEvent(oObj2.Clone, False)
                                            oObj2.dispose() : oObj2 = Nothing
                                        End If
                                    End If

                                    oStream.Close() : oStream.Dispose()
                                End If
                                'end attempt

                                If File.Exists(sTEMP) Then
                                    Try
                                        File.Delete(sTEMP)
                                    Catch ex As Exception

                                    End Try

                                End If


                            Else
                                state.TriggerFrameUpdateEvent(My.Resources.ErrorLoadingFile, False)
                            End If
                        Catch ex As Exception
                            state.TriggerFrameUpdateEvent(My.Resources.ErrorLoadingFile, False)
                        End Try

                End Select

            End If
        Catch ex As Exception
            ' A failure outside the per-type handlers still tries to show the error image; a
            ' failure of that attempt is discarded.
            Try
                state.TriggerFrameUpdateEvent(My.Resources.ErrorLoadingFile, False)
            Catch ex2 As Exception

            End Try

        End Try
    End Sub
    Public Sub ReadComplete(result As IAsyncResult)

    End Sub

    ''' <summary>
    ''' Starts the preview of the chosen file. ResetObjects runs first, even when the selection was
    ''' cleared, so the previous preview and music always stop.
    ''' </summary>
    Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
        If isLoading Then Exit Sub

        Dim bLoadingError As Boolean = False

        ResetObjects()

        If lstItems.SelectedIndex <> -1 Then
            Dim oPackFile As sPackFile = lstItems.Items(lstItems.SelectedIndex)

            ' GetExtension keeps the dot, and ToLower makes the lookup case-insensitive, so
            ' "LOGO.ANS" looks up ".ans".
            Dim sExt As String = Path.GetExtension(oPackFile.filename).ToLower
            Dim bUseHTTP As Boolean = False
            Dim bCanDisplay As Boolean = True
            Dim nCallType As eFileTypes = eFileTypes.atText


            If oExclExt.ContainsKey(sExt) Then nCallType = oExclExt.Item(sExt) Else nCallType = eFileTypes.atText


            If oPackFile.file_location.ToString <> "" Then
                Dim sURL As String = "http://sixteencolors.net" & URLENc(oPackFile.file_location.ToString)

                Select Case nCallType
                    Case eFileTypes.atText, _
                        eFileTypes.atASCII, _
                        eFileTypes.atAnsi, _
                        eFileTypes.atXBin, _
                        eFileTypes.atCIA, _
                        eFileTypes.atBIN, _
                        eFileTypes.atIDF, _
                        eFileTypes.atADF, _
                        eFileTypes.atTND, _
                        eFileTypes.atPCB, _
                        eFileTypes.atAVatar, _
                        eFileTypes.atNFO
                        ' Text-family files are rendered by Pg straight from the URL on an 80 by
                        ' 500 page. Modules, GIFs and other graphics are downloaded asynchronously
                        ' and finished in FinalizeHTTPRequest.
                        Pg.Reset(New ScreenCharPage(New MySize(80, 500)))
                        Pg.LoadFromFile(sURL)
                    Case eFileTypes.atModule
                        InitWebRequest(sURL, nCallType, sExt)
                    Case eFileTypes.atGIF
                        InitWebRequest(sURL, nCallType, sExt)
                    Case eFileTypes.atGraphic
                        InitWebRequest(sURL, nCallType, sExt)
                    Case eFileTypes.atMusic, _
                        eFileTypes.atAudio, _
                        eFileTypes.atArchive, _
                        eFileTypes.atPet, _
                        eFileTypes.atPetII, _
                        eFileTypes.atLBM, _
                        eFileTypes.atOPX, _
                        eFileTypes.atTreasure, _
                        eFileTypes.atZip
                        ' Types the viewer cannot show get a static image. Any type absent from
                        ' every case leaves the Loading image set by ResetObjects.
                        pview.Image = My.Resources.UnsupportedFileType
                End Select

            Else
                ' Entries without a file_location cannot be fetched.
                pview.Image = My.Resources.FileNotExist
            End If
        End If

    End Sub

    ''' <summary>
    ''' Frame callback for downloads; it carries the audio flag through to UpdFrameAndAudio on the
    ''' form's thread.
    ''' </summary>
    Private Sub FrameUpdExtended(Sender As Object, frame As Object, TriggerAudioOn As Boolean)
        FireAsync(New delUpdFrame(AddressOf UpdFrameAndAudio), New Object() {Sender, frame, TriggerAudioOn})
    End Sub

    ''' <summary>
    ''' Runs on the form's thread through FireAsync. When cancelled, it only detaches FrameUpd from
    ''' the sender; a non-ANSI sender makes the cast fail, which is caught. Otherwise it shows img,
    ''' which may be a byte array or a Bitmap.
    ''' </summary>
    Private Sub UpdFrameAndAudio(sender As Object, img As Object, audioon As Boolean)
        If bCancelAll Then
            Try
                RemoveHandler CType(sender, FileTypeANS).FrameCreated, AddressOf FrameUpd
                sender = Nothing
            Catch ex As Exception

            End Try

        ElseIf Not img Is Nothing Then

            Dim oNewImg As Image = Nothing

            If TypeOf img Is Byte() Then
                oNewImg = Bin.BinFunctions.ByteArrayToBitmap(CType(img, Byte()))
            ElseIf TypeOf img Is Bitmap Then
                oNewImg = CType(img, Bitmap)
            End If

            pview.Image = oNewImg


            ' In animation mode the view scrolls near the bottom so the newest lines stay visible.
            ' An image 2000 pixels tall in a 600-pixel parent gives 2000 - 600 + 100 = 1500, and
            ' short images give 0.
            If bchkAnimationMode Then
                pview.AutoScrollPosition = New Point(0, Math.Max(0, oNewImg.Height - pview.Parent.Height + 100))
            Else
                pview.AutoScrollPosition = New Point(0, 0)
            End If

            ' Focus moves to the view only when its content is taller than its client area.
            Dim rect1 = pview.DisplayRectangle
            If rect1.Height > pview.ClientRectangle.Height Then pview.Focus()
        End If

        ' The mute checkbox appears only for module playback, which passes audioon as True.
        If audioon Then
            chkAudioOn.Visible = True
            chkAudioOn.BringToFront()
            chkAudioOn.Invalidate()

            If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()

        End If
    End Sub
    ''' <summary>
    ''' FrameCreated handler of the ANSI reader; it marshals each frame to UpdFrameAndAudio with the
    ''' audio flag off.
    ''' </summary>
    Private Sub FrameUpd(Sender As Object, frame As Bitmap)
        FireAsync(New delUpdFrame(AddressOf UpdFrameAndAudio), New Object() {Sender, frame, False})
    End Sub

    ''' <summary>
    ''' LoadFinished handler: detaches FrameUpd once the ANSI reader has produced its last frame.
    ''' </summary>
    Private Sub LoadFinished(Sender As Object, e As EventArgs)
        RemoveHandler CType(Sender, FileTypeANS).FrameCreated, AddressOf FrameUpd
        Sender = Nothing
    End Sub

    ''' <summary>
    ''' Opens the site's home page with the IExplore executable.
    ''' </summary>
    Private Sub lblHeader_Click(sender As Object, e As EventArgs) Handles lblHeader.Click
        System.Diagnostics.Process.Start("IExplore", "http://sixteencolors.net/")
    End Sub

    ''' <summary>
    ''' Checked means muted. Checking clears the icon and fades the volume down one step per about
    ''' 10 ms to 0. Unchecking restores the icon and fades up to 100. Queued input is pumped between
    ''' steps, so the form keeps responding during the roughly one-second fade.
    ''' </summary>
    Private Sub chkAudioOn_CheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAudioOn.CheckChanged
        bchkAudioOn = chkAudioOn.Checked
        ' With no track loaded nothing is faded; only bchkAudioOn changes, and it decides the
        ' starting volume of the next module.
        If BassPlayHandle <> -1 Then
            'Fade Out
            If chkAudioOn.Checked Then
                chkAudioOn.Image = Nothing
                chkAudioOn.Invalidate()

                Dim VolOff = Un4seen.BassMOD.BassMOD.BASSMOD_GetVolume
                While VolOff > 0
                    VolOff -= 1
                    If VolOff < 0 Then VolOff = 0
                    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                    If Not Un4seen.BassMOD.BassMOD.BASSMOD_SetVolume(VolOff) Then
                        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                    End If

                    Dim t5 As Task = Task.Factory.StartNew(Sub()
                                                               Thread.Sleep(10)
                                                           End Sub)

                    Task.WaitAll(New Task() {t5})
                    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                End While

            Else

                chkAudioOn.Image = chkAudioOn.BackImage
                chkAudioOn.Invalidate()

                Dim VolOff = 100
                Dim VolOn = Un4seen.BassMOD.BassMOD.BASSMOD_GetVolume
                While VolOn < VolOff
                    VolOn += 1
                    If VolOn > VolOff Then VolOn = VolOff
                    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                    If Not Un4seen.BassMOD.BassMOD.BASSMOD_SetVolume(VolOn) Then
                        If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                    End If


                    Dim t5 As Task = Task.Factory.StartNew(Sub()
                                                               Thread.Sleep(10)
                                                           End Sub)

                    Task.WaitAll(New Task() {t5})
                    If Win32Imports.GetInputState() <> 0 Then Application.DoEvents()
                End While

            End If


        End If
    End Sub

    ''' <summary>
    ''' Copied into a field so FinalizeHTTPRequest can read the setting without touching the
    ''' control.
    ''' </summary>
    Private Sub chkAnimationMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnimationMode.CheckedChanged
        bchkAnimationMode = CType(sender, CheckBox).Checked
    End Sub

    Private Delegate Sub delRefreshList(ByVal idx As Integer)
    Private Delegate Sub delFinalizeHTPP(ByVal state As WebRequestState)
    ''' <summary>
    ''' Matches UpdFrameAndAudio, for use with FireAsync.
    ''' </summary>
    Private Delegate Sub delUpdFrame(ByVal sender As Object, ByVal img As Object, ByVal audioon As Boolean)
    ''' <summary>
    ''' Matches FireAsync's own signature, so FireAsync can queue itself onto the form's thread.
    ''' </summary>
    Private Delegate Sub HandleCall(ByVal dlg As [Delegate], ByVal plist As Object())
    Private Delegate Sub delDrawListItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)

    ' Target for synchronization
    Private _Target As ISynchronizeInvoke
    ' Target property
    Public ReadOnly Property Target() As ISynchronizeInvoke
        Get
            ' Set to the form in the constructor; FireAsync uses it for BeginInvoke.
            Return _Target
        End Get
    End Property

    ''' <summary>
    ''' Builds the two context menus in code and wires their handlers. Both menus share the Opening
    ''' and Closed handlers, and both items share one Click handler that dispatches on the item
    ''' Name. FormClosing runs ResetObjects(True). The constructing thread's hash code is recorded
    ''' as the main thread.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PackSelMenu = New ContextMenuStrip(components)
        ItemSelMenu = New ContextMenuStrip(components)
        selmnuSave = New ToolStripMenuItem
        selmnuItemSave = New ToolStripMenuItem
        PackSelMenu.SuspendLayout()
        ItemSelMenu.SuspendLayout()
        '
        'cMenui tems
        '
        PackSelMenu.Items.AddRange(New ToolStripItem() {selmnuSave})
        PackSelMenu.Name = "PackSelMenu"
        PackSelMenu.RenderMode = ToolStripRenderMode.Professional
        PackSelMenu.Size = New System.Drawing.Size(153, 25)
        '
        'selmnuSave
        '
        selmnuSave.Image = My.Resources.icoSaveAs
        ' PackSelMenuChildMenu_OnClick matches on this Name, as it does on "selmnuItemSave" below.
        selmnuSave.Name = "selmnuSave"
        selmnuSave.Size = New System.Drawing.Size(152, 22)
        selmnuSave.Text = "&Save Pack File"
        selmnuSave.TextAlign = ContentAlignment.MiddleLeft

        '
        'cMenui tems
        '
        ItemSelMenu.Items.AddRange(New ToolStripItem() {selmnuItemSave})
        ItemSelMenu.Name = "ItemSelMenu"
        ItemSelMenu.RenderMode = ToolStripRenderMode.Professional
        ItemSelMenu.Size = New System.Drawing.Size(153, 25)
        '
        'selmnuItemSave
        '
        selmnuItemSave.Image = My.Resources.icoSaveAs
        selmnuItemSave.Name = "selmnuItemSave"
        selmnuItemSave.Size = New System.Drawing.Size(152, 22)
        selmnuItemSave.Text = "&Save This File"
        selmnuItemSave.TextAlign = ContentAlignment.MiddleLeft
        PackSelMenu.ResumeLayout(False)
        lstPacks.ContextMenuStrip = PackSelMenu
        AddHandler PackSelMenu.Closed, AddressOf PackSelMenu_closed
        AddHandler PackSelMenu.Opening, AddressOf PackSelMenu_Opening
        AddHandler selmnuSave.Click, AddressOf PackSelMenuChildMenu_OnClick

        ItemSelMenu.ResumeLayout(False)
        lstItems.ContextMenuStrip = ItemSelMenu

        AddHandler ItemSelMenu.Closed, AddressOf PackSelMenu_closed
        AddHandler ItemSelMenu.Opening, AddressOf PackSelMenu_Opening
        AddHandler selmnuItemSave.Click, AddressOf PackSelMenuChildMenu_OnClick

        AddHandler Me.FormClosing, AddressOf me_Closing

        ' The base dialog's OK and Cancel buttons are hidden; btnMyCancel takes over cancelling.
        btnOkay.Visible = False
        btnCancel.Visible = False

        ' DrawItem is raised only when the list's DrawMode is an owner-draw mode.
        AddHandler lstItems.DrawItem, AddressOf lstItemsDrawItem

        ' The Target is the object itself
        _Target = Me

        ' Retrieve the thread ID of the main Gui thread
        MainThreadID = System.Threading.Thread.CurrentThread.GetHashCode

    End Sub

End Class
