Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Module IconsMenuMain
    ' Font used for drawing menu text
    Private m_Font As Font = AnsiEditor.Font
    Public Sub MeasureItems(EvMeasureItem As MeasureItemEventArgs, Mi As MenuItem)
        ' Determine number of pixels required to draw menu text
        Dim Sf As New StringFormat
        Sf.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
        ' The first tab stop sits 60 pixels in, then every 45 pixels after it.
        Sf.SetTabStops(60, New Single() {45})
        EvMeasureItem.ItemHeight = 22
        ' A 10000-pixel layout width keeps the text on one line.
        EvMeasureItem.ItemWidth = CInt(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, Sf).Width) + 10 ' Text width + border
        Sf.Dispose()
        Sf = Nothing
    End Sub

    Public Function GetRealText(Mi As MenuItem) As String
        Dim Text As String = Mi.Text
        ' Separate shortcut to prevent Unknown key errors
        If Mi.ShowShortcut And Mi.Shortcut <> Shortcut.None Then
            Dim Key As Keys = CType(Mi.Shortcut, Keys)
            ' Keys.Tab has the value 9, so this gives the tab character.
            Dim Middle As String = Convert.ToChar(Keys.Tab)
            ' Short texts get a second tab so their shortcuts land on a later tab stop and line up
            ' with those of longer items.
            If Text.Length < 20 Then
                Middle &= Convert.ToChar(Keys.Tab)
            End If
            Text &= Middle & TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(CObj(Key))
        End If
        Return Text
    End Function

End Module
