Imports System.Runtime.InteropServices

Namespace Global.Shell32
''' <summary>
''' Represents the Shell32 Shell object (Shell.Application), whose NameSpace opens a folder or a
''' zip file as a Folder.
''' </summary>
<ComImport(), Guid("D8F015C0-C278-11CE-A49E-444553540000"), CoClass(GetType(ShellClass)), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
Public Interface Shell
    <DispId(&H60020002)>
    Function [NameSpace](<[In](), MarshalAs(UnmanagedType.Struct)> ByVal vDir As Object) As <MarshalAs(UnmanagedType.Interface)> Folder
End Interface

<ComImport(), Guid("13709620-C279-11CE-A49E-444553540000"), ClassInterface(ClassInterfaceType.None)>
Public Class ShellClass
End Class

''' <summary>
''' Represents the Shell32 FolderItems collection that Folder.Items returns.
''' </summary>
<ComImport(), Guid("744129E0-CBE5-11CE-8350-444553540000")>
Public Interface FolderItems
    <DispId(&H60020000)>
    ReadOnly Property Count() As Integer
End Interface
End Namespace
