Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports System.Text
Imports System.Runtime.InteropServices.ComTypes

Namespace Data
''' <summary>
''' Wraps one shell link object. After construction exactly one of _linkW and _linkA is set, and
''' every accessor tests _linkW first. Call Dispose to release the COM object; the instance cannot
''' be used after that.
''' </summary>
Public Class Shortcut
    Implements IDisposable

    ' Link file name
    Private _filename As String
    ' COM object
    Private _link As Object
    ' Pointer to COM object with ANSI
    Private _linkA As IShellLinkA
    ' Pointer to COM object with UNICODE
    Private _linkW As IShellLinkW

    ' Value of show command for window
    Enum WindowMode As Integer
        ''' <summary>
        ''' Win32 show-window commands, passed unchanged to SetShowCmd. A value read from a file is
        ''' cast without any check, so other numbers come back as undefined WindowMode values.
        ''' </summary>
        Normal = 1
        Minimized = 7
        Maximized = 3
    End Enum

    ' Opens the shortcut file, or creates it with default settings if it does not exist
    Public Sub New(filename As String)
        ' Me.New() must run first, because Save and Load cast _link, which only exists after the
        ' parameterless constructor.
        Me.New()

        ' A missing file is written at once with the object's defaults, so the path must be
        ' writable even when only reading is intended. Either branch sets _filename, so Save()
        ' works afterwards.
        If Not IO.File.Exists(filename) Then
            Save(filename)
        Else
            Load(filename)
        End If

    End Sub

    ' Initializes an empty shortcut (Use Save-method to file)
    Public Sub New()
        ' The casts below require the object created from this class id to implement IShellLinkW
        ' or IShellLinkA, and IPersistFile.
        Dim t As Type, g As Guid = New Guid("00021401-0000-0000-C000-000000000046")
        t = Type.GetTypeFromCLSID(g)
        _link = Activator.CreateInstance(t)

        ' Unicode is preferred. If the object offers neither interface, the DirectCast to
        ' IShellLinkA throws InvalidCastException and construction fails.
        If TypeOf _link Is IShellLinkW Then
            _linkW = DirectCast(_link, IShellLinkW)
        Else
            _linkA = DirectCast(_link, IShellLinkA)
        End If
    End Sub

    ''' <summary>
    ''' SLGP_RAWPATH returns the stored path as it is, which may still hold unexpanded environment
    ''' variables.
    ''' </summary>
    Public Property ApplicationPath() As [String]
        Get
            ' The capacity is passed as cch, the number of characters the shell may fill.
            Dim s As New StringBuilder(MAX_PATH)
            If _linkW IsNot Nothing Then
                _linkW.GetPath(s, s.Capacity, IntPtr.Zero, SLGP_FLAGS.SLGP_RAWPATH)
            Else
                _linkA.GetPath(s, s.Capacity, IntPtr.Zero, SLGP_FLAGS.SLGP_RAWPATH)
            End If
            Return s.ToString()
        End Get
        Set(value As [String])
            If _linkW IsNot Nothing Then
                _linkW.SetPath(value)
            Else
                _linkA.SetPath(value)
            End If
        End Set
    End Property

    Public Property Arguments() As [String]
        Get
            Dim s As New StringBuilder(INFOTIPSIZE)
            If _linkW IsNot Nothing Then
                _linkW.GetArguments(s, s.Capacity)
            Else
                _linkA.GetArguments(s, s.Capacity)
            End If
            Return s.ToString()
        End Get
        Set(value As [String])
            If _linkW IsNot Nothing Then
                _linkW.SetArguments(value)
            Else
                _linkA.SetArguments(value)
            End If
        End Set
    End Property

    Public Property Description() As [String]
        Get
            Dim s As New StringBuilder(INFOTIPSIZE)
            If _linkW IsNot Nothing Then
                _linkW.GetDescription(s, s.Capacity)
            Else
                _linkA.GetDescription(s, s.Capacity)
            End If

            Return s.ToString()
        End Get
        Set(value As [String])
            If _linkW IsNot Nothing Then
                _linkW.SetDescription(value)
            Else
                _linkA.SetDescription(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The hotkey word is passed through unchanged, with no check.
    ''' </summary>
    Public Property HotKey() As Short
        Get
            If _linkW IsNot Nothing Then
                Return _linkW.GetHotkey()
            End If
            Return _linkA.GetHotkey()
        End Get
        Set(value As Short)
            If _linkW IsNot Nothing Then
                _linkW.SetHotkey(value)
            Else
                _linkA.SetHotkey(value)
            End If
        End Set
    End Property

    Public Property IconFile() As [String]
        Get
            Dim s As New StringBuilder(MAX_PATH)
            Dim i As Integer
            If _linkW IsNot Nothing Then
                _linkW.GetIconLocation(s, s.Capacity, i)
            Else
                _linkA.GetIconLocation(s, s.Capacity, i)
            End If

            Return s.ToString()
        End Get
        Set(value As [String])
            If _linkW IsNot Nothing Then
                ' SetIconLocation always sets file and index together, so the current index is
                ' read first and written back unchanged.
                _linkW.SetIconLocation(value, IconIndex)
            Else
                _linkA.SetIconLocation(value, IconIndex)
            End If
        End Set
    End Property

    Public Property IconIndex() As Integer
        Get
            Dim idx As Integer
            If _linkW IsNot Nothing Then
                ' Only the index is wanted, so a zero-length buffer is passed for the path.
                _linkW.GetIconLocation(New StringBuilder(0), 0, idx)
            Else
                _linkA.GetIconLocation(New StringBuilder(0), 0, idx)
            End If

            Return idx
        End Get
        Set(value As Integer)
            If _linkW IsNot Nothing Then
                ' Same pairing as IconFile: the current file is read and passed back, so changing
                ' the index leaves the file as it was.
                _linkW.SetIconLocation(IconFile, value)
            Else
                _linkA.SetIconLocation(IconFile, value)
            End If
        End Set
    End Property

    Public Property ShowCommand() As WindowMode
        Get
            If _linkW IsNot Nothing Then
                Return DirectCast(_linkW.GetShowCmd(), WindowMode)
            End If
            Return DirectCast(_linkA.GetShowCmd(), WindowMode)
        End Get
        Set(value As WindowMode)
            If _linkW IsNot Nothing Then
                _linkW.SetShowCmd(CInt(value))
            Else
                _linkA.SetShowCmd(CInt(value))
            End If
        End Set
    End Property

    Public Property WorkingDirectory() As [String]
        Get
            Dim s As New StringBuilder(MAX_PATH)
            If _linkW IsNot Nothing Then
                _linkW.GetWorkingDirectory(s, s.Capacity)
            Else
                _linkA.GetWorkingDirectory(s, s.Capacity)
            End If

            Return s.ToString()
        End Get
        Set(value As [String])
            If _linkW IsNot Nothing Then
                _linkW.SetWorkingDirectory(value)
            Else
                _linkA.SetWorkingDirectory(value)
            End If
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ReleaseComObject returns the wrapper's remaining reference count. Looping until zero
        ' drops every reference taken through the casts, so the shell object is released now and
        ' not at finalization.
        While Marshal.ReleaseComObject(_link) > 0
            ' do nothing
        End While
        _linkA = Nothing
        _linkW = Nothing
        _link = Nothing
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub Load(filename As String)
        Dim persist As IPersistFile = DirectCast(_link, IPersistFile)
        persist.Load(filename, 0)
        ' Set only after Load returns, so a failed load keeps the previous file name.
        _filename = filename
    End Sub

    Public Sub Save(filename As String)
        Dim persist As IPersistFile = DirectCast(_link, IPersistFile)
        ' fRemember is False, so the object is not told to adopt this file as its current one. The
        ' class keeps track of the file in _filename instead.
        persist.Save(filename, False)
        _filename = filename
    End Sub

    Public Sub Save()
        ' An instance made with New() has no file until Save(filename) has been called once.
        If _filename Is Nothing Then
            Throw New ArgumentNullException()
        End If
        Save(_filename)
    End Sub

    ''' <summary>
    ''' Every path getter uses this as its buffer size in characters; arguments and description
    ''' use INFOTIPSIZE.
    ''' </summary>
    Private Const MAX_PATH As Integer = 260

    ''' <summary>
    ''' Buffer size in characters for arguments and description (INFOTIPSIZE in commctrl.h).
    ''' </summary>
    Private Const INFOTIPSIZE As Integer = 1024

    ''' <summary>
    ''' Method order must match the COM interface's vtable order exactly, because calls are
    ''' dispatched by slot and not by name. Do not reorder, insert or remove members. Strings are
    ''' marshalled as ANSI here.
    ''' </summary>
    <ComImportAttribute(), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("000214EE-0000-0000-C000-000000000046")>
    Private Interface IShellLinkA
        Sub GetPath(<Out, MarshalAs(UnmanagedType.LPStr)> pszFile As StringBuilder, <[In]> cch As Integer, <[In]> pfd As IntPtr, <[In]> fFlags As SLGP_FLAGS)
        Function GetIDList() As IntPtr
        Sub SetIDList(<[In]> pidl As IntPtr)
        Sub GetDescription(<Out, MarshalAs(UnmanagedType.LPStr)> pszName As StringBuilder, <[In]> cch As Integer)
        Sub SetDescription(<[In], MarshalAs(UnmanagedType.LPStr)> pszName As String)
        Sub GetWorkingDirectory(<Out, MarshalAs(UnmanagedType.LPStr)> pszDir As StringBuilder, <[In]> cch As Integer)
        Sub SetWorkingDirectory(<[In], MarshalAs(UnmanagedType.LPStr)> pszDir As String)
        Sub GetArguments(<Out, MarshalAs(UnmanagedType.LPStr)> pszArgs As StringBuilder, <[In]> cch As Integer)
        Sub SetArguments(<[In], MarshalAs(UnmanagedType.LPStr)> pszArgs As String)
        Function GetHotkey() As Short
        Sub SetHotkey(<[In]> wHotkey As Short)
        Function GetShowCmd() As Integer
        Sub SetShowCmd(<[In]> iShowCmd As Integer)
        Sub GetIconLocation(<Out, MarshalAs(UnmanagedType.LPStr)> pszIconPath As StringBuilder, <[In]> cch As Integer, <Out> ByRef piIcon As Integer)
        Sub SetIconLocation(<[In], MarshalAs(UnmanagedType.LPStr)> pszIconPath As String, <[In]> iIcon As Integer)
        Sub SetRelativePath(<[In], MarshalAs(UnmanagedType.LPStr)> pszPathRel As String, <[In]> dwReserved As Integer)
        Sub Resolve(<[In]> hwnd As IntPtr, <[In]> fFlags As SLR_FLAGS)
        Sub SetPath(<[In], MarshalAs(UnmanagedType.LPStr)> pszFile As String)
    End Interface

    ''' <summary>
    ''' Same slot layout as IShellLinkA but with Unicode strings. Both lists must stay in the same
    ''' vtable order.
    ''' </summary>
    <ComImportAttribute(), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), Guid("000214F9-0000-0000-C000-000000000046")>
    Private Interface IShellLinkW
        Sub GetPath(<Out, MarshalAs(UnmanagedType.LPWStr)> pszFile As StringBuilder, <[In]> cch As Integer, <[In]> pfd As IntPtr, <[In]> fFlags As SLGP_FLAGS)
        Function GetIDList() As IntPtr
        Sub SetIDList(<[In]> pidl As IntPtr)
        Sub GetDescription(<Out, MarshalAs(UnmanagedType.LPWStr)> pszName As StringBuilder, <[In]> cch As Integer)
        Sub SetDescription(<[In], MarshalAs(UnmanagedType.LPWStr)> pszName As String)
        Sub GetWorkingDirectory(<Out, MarshalAs(UnmanagedType.LPWStr)> pszDir As StringBuilder, <[In]> cch As Integer)
        Sub SetWorkingDirectory(<[In], MarshalAs(UnmanagedType.LPWStr)> pszDir As String)
        Sub GetArguments(<Out, MarshalAs(UnmanagedType.LPWStr)> pszArgs As StringBuilder, <[In]> cch As Integer)
        Sub SetArguments(<[In], MarshalAs(UnmanagedType.LPWStr)> pszArgs As String)
        Function GetHotkey() As Short
        Sub SetHotkey(<[In]> wHotkey As Short)
        Function GetShowCmd() As Integer
        Sub SetShowCmd(<[In]> iShowCmd As Integer)
        Sub GetIconLocation(<Out, MarshalAs(UnmanagedType.LPWStr)> pszIconPath As StringBuilder, <[In]> cch As Integer, <Out> ByRef piIcon As Integer)
        Sub SetIconLocation(<[In], MarshalAs(UnmanagedType.LPWStr)> pszIconPath As String, <[In]> iIcon As Integer)
        Sub SetRelativePath(<[In], MarshalAs(UnmanagedType.LPWStr)> pszPathRel As String, <[In]> dwReserved As Integer)
        Sub Resolve(<[In]> hwnd As IntPtr, <[In]> fFlags As SLR_FLAGS)
        Sub SetPath(<[In], MarshalAs(UnmanagedType.LPWStr)> pszFile As String)
    End Interface

    <Flags()> _
    Private Enum SLR_FLAGS As Integer
        ''' <summary>
        ''' Do not display a dialog box if the link cannot be resolved. When SLR_NO_UI is set,
        ''' the high-order word of fFlags can be set to a time-out value that specifies the
        ''' maximum amount of time to be spent resolving the link. The function returns if the
        ''' link cannot be resolved within the time-out duration.
        ''' </summary>
        SLR_NO_UI = &H1
        ''' <summary>Obsolete and no longer used</summary>
        SLR_ANY_MATCH = &H2
        ''' <summary>
        ''' If the link object has changed, update its path and list of identifiers.
        ''' If SLR_UPDATE is set, you do not need to call IPersistFile::IsDirty to determine
        ''' whether or not the link object has changed.
        ''' </summary>
        SLR_UPDATE = &H4
        ''' <summary>Do not update the link information</summary>
        SLR_NOUPDATE = &H8
        ''' <summary>Do not execute the search heuristics</summary>
        SLR_NOSEARCH = &H10
        ''' <summary>Do not use distributed link tracking</summary>
        SLR_NOTRACK = &H20
        ''' <summary>Disable distributed link tracking. By default, distributed link tracking tracks
        ''' removable media across multiple devices based on the volume name. It also uses the
        ''' Universal Naming Convention (UNC) path to track remote file systems whose drive letter has
        ''' changed. Setting SLR_NOLINKINFO disables both types of tracking.</summary>
        SLR_NOLINKINFO = &H40
        ''' <summary>Call the Microsoft Windows Installer</summary>
        SLR_INVOKE_MSI = &H80
        ''' <summary>Use the No User Interface and Timeout flags.</summary>
        SLR_NO_UI_WITH_MSG_PUMP = &H101

    End Enum

    <Flags()> _
    Private Enum SLGP_FLAGS
        ''' <summary>Retrieves the standard short (8.3 format) file name</summary>
        SLGP_SHORTPATH = &H1
        ''' <summary>Retrieves the Universal Naming Convention (UNC) path name of the file</summary>
        SLGP_UNCPRIORITY = &H2
        ''' <summary>Retrieves the raw path name. A raw path is something that might not exist and may include environment variables that need to be expanded</summary>
        SLGP_RAWPATH = &H4
    End Enum

End Class
End Namespace
