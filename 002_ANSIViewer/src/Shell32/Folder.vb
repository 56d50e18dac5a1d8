' Declares the Shell32 Folder COM interface, bound late through IDispatch so each member is called
' by its DispId. Title is the default member.
Imports ANSI_Viewer
Imports System.Runtime.InteropServices

Namespace Global.Shell32
''' <summary>
''' Represents a Shell32.Folder
''' </summary>
<ComImport(), Reflection.DefaultMember("Title"), Guid("BBCBDE60-C3FF-11CE-8350-444553540000"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
Public Interface Folder
    <DispId(0)>
    ReadOnly Property Title() As <MarshalAs(UnmanagedType.BStr)> String

    <DispId(&H60020004)>
    Function Items() As <MarshalAs(UnmanagedType.Interface)> FolderItems

    ''' <summary>
    ''' Both arguments are marshalled as VARIANTs; vOptions is marked optional.
    ''' </summary>
    <DispId(&H60020008)>
    Sub CopyHere(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal vItem As Object, <[In](), [Optional](), MarshalAs(UnmanagedType.Struct)> ByVal vOptions As Object)
End Interface
End Namespace
