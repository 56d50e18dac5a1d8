Imports Microsoft.Win32
Imports System.Windows.Forms

''' <summary>
''' Wraps a raw window handle as IWin32Window, so it can be passed as the owner of dialogs.
''' </summary>
Public Class WindowWrapper
	Implements IWin32Window
	Private _hwnd As IntPtr = IntPtr.Zero

	' IWin32Window interface property, which must be implemented.
	ReadOnly Property Handle() As IntPtr Implements IWin32Window.Handle
		Get
			Return _hwnd
		End Get
	End Property

	' Constructor takes a window handle.
	Sub New(ByVal handle As IntPtr)
		_hwnd = handle
	End Sub

	' Demonstration utility function.
	Public Shared Sub WrapperExample(ByVal hwnd As IntPtr, ByVal msg As String)
		Dim ownerWrapper As New WindowWrapper(hwnd)
		' The message box is owned by the window behind hwnd.
		MessageBox.Show(ownerWrapper, msg)
	End Sub
End Class
