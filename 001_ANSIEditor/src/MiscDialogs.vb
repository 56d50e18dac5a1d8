' Two dialogs are defined here. ColorsUsed shows which of the 16 palette colors a font or canvas
' screen uses as foreground and as background, with a swatch button and a tick label for each
' color, and a checkbox that switches to one merged list. CustomFontEditor wraps CharSetEditor1:
' LoadFont passes a system font in, and the editor's events close the dialog with OK or Cancel.
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Partial Public Class ColorsUsed
    Inherits DialogFormTemplate

    Private lstFCB As New List(Of Button)
    Private lstBCB As New List(Of Button)
    Private lstFCC As New List(Of Label)
    Private lstBCC As New List(Of Label)
    ''' <summary>
    ''' Index i is set to 1 when color i is used as either foreground or background. It is filled
    ''' once in the constructor and read by the combined-view handler.
    ''' </summary>
    Dim colusagecomb(15) As Byte 'Combined Colors Used

    ''' <summary>
    ''' Set when any background color from 8 to 15 is in use. It decides whether the second
    ''' background panel pbc2 is shown and how wide the form is.
    ''' </summary>
    Dim bIceColors As Boolean = False
    Public Sub New(ByVal fnt As Object)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lstFCB.Add(blc0)
        lstFCB.Add(blc1)
        lstFCB.Add(blc2)
        lstFCB.Add(blc3)
        lstFCB.Add(blc4)
        lstFCB.Add(blc5)
        lstFCB.Add(blc6)
        lstFCB.Add(blc7)
        lstFCB.Add(blc8)
        lstFCB.Add(blc9)
        lstFCB.Add(blc10)
        lstFCB.Add(blc11)
        lstFCB.Add(blc12)
        lstFCB.Add(blc13)
        lstFCB.Add(blc14)
        lstFCB.Add(blc15)

        lstBCB.Add(bblc0)
        lstBCB.Add(bblc1)
        lstBCB.Add(bblc2)
        lstBCB.Add(bblc3)
        lstBCB.Add(bblc4)
        lstBCB.Add(bblc5)
        lstBCB.Add(bblc6)
        lstBCB.Add(bblc7)
        lstBCB.Add(bblc8)
        lstBCB.Add(bblc9)
        lstBCB.Add(bblc10)
        lstBCB.Add(bblc11)
        lstBCB.Add(bblc12)
        lstBCB.Add(bblc13)
        lstBCB.Add(bblc14)
        lstBCB.Add(bblc15)

        lstFCC.Add(lblchkc0)
        lstFCC.Add(lblchkc1)
        lstFCC.Add(lblchkc2)
        lstFCC.Add(lblchkc3)
        lstFCC.Add(lblchkc4)
        lstFCC.Add(lblchkc5)
        lstFCC.Add(lblchkc6)
        lstFCC.Add(lblchkc7)
        lstFCC.Add(lblchkc8)
        lstFCC.Add(lblchkc9)
        lstFCC.Add(lblchkc10)
        lstFCC.Add(lblchkc11)
        lstFCC.Add(lblchkc12)
        lstFCC.Add(lblchkc13)
        lstFCC.Add(lblchkc14)
        lstFCC.Add(lblchkc15)

        lstBCC.Add(blblchkc0)
        lstBCC.Add(blblchkc1)
        lstBCC.Add(blblchkc2)
        lstBCC.Add(blblchkc3)
        lstBCC.Add(blblchkc4)
        lstBCC.Add(blblchkc5)
        lstBCC.Add(blblchkc6)
        lstBCC.Add(blblchkc7)
        lstBCC.Add(blblchkc8)
        lstBCC.Add(blblchkc9)
        lstBCC.Add(blblchkc10)
        lstBCC.Add(blblchkc11)
        lstBCC.Add(blblchkc12)
        lstBCC.Add(blblchkc13)
        lstBCC.Add(blblchkc14)
        lstBCC.Add(blblchkc15)

        AddHandler chkShowCombined.CheckedChanged, AddressOf chkShowCombined_CheckChanged

        ' The swatches get their palette colors before fnt is inspected, so they are colored even
        ' when the object type is unknown.
        For i As Integer = 0 To 15
            lstFCB(i).BackColor = Fonts.FntMgr.Colors(i)
            lstBCB(i).BackColor = Fonts.FntMgr.Colors(i)
        Next

        Dim tstr As String = Me.lblC0.Text
        Me.btnCancel.Visible = False 'Make it Not cancellable

        If TypeOf fnt Is Fonts.ATEFont Then
            Me.lblFontName.Text = CType(fnt, Fonts.ATEFont).Name
            ' colusage is read as a two-row table with one column per color 0 to 15. Row 0 is
            ' foreground, row 1 is background, and 1 means used.
            colusage = CType(fnt, Fonts.ATEFont).ColorsUsed()

        ElseIf TypeOf fnt Is ICanvas Then
            Me.lblFontName.Text = CType(fnt, ICanvas).FileName
            colusage = CType(fnt, ICanvas).Scr.ColorsUsed()
        Else 'Unknown Type
            ' Leaving here keeps the tick labels unfilled, bIceColors false and the form size
            ' unchanged.
            Me.lblFontName.Text = "N/A"
            'You Can't use this on non-canvas, screen, font objects
            Exit Sub
        End If

        'Check to see what we need to show
        For i As Integer = 8 To 15
            ' Only the background row is checked. A background of color 9 turns bIceColors on, but
            ' a foreground of color 9 does not.
            If colusage(1, i) = 1 Then
                bIceColors = True
            End If
        Next

        If Not bIceColors Then
            Me.pbc2.Visible = False

            ' With no high background colors, pbc2 is hidden, so the label and form shrink to fit
            ' the first panel.
            Me.lblBackcolors.Width = 260
            Me.Size = New Point(850, 580)
        Else
            Me.Size = New Point(1120, 580)
        End If

        'Fill in the Information
        For i As Integer = 0 To 15
            If colusage(0, i) = 1 Then
                lstFCC(i).Text = "✔"
                colusagecomb(i) = 1
            Else
                lstFCC(i).Text = ""
            End If
            If colusage(1, i) = 1 Then
                lstBCC(i).Text = "✔"
                colusagecomb(i) = 1
            Else
                lstBCC(i).Text = ""
            End If
        Next
    End Sub

    Private Sub chkShowCombined_CheckChanged(ByVal Sender As Object, ByVal e As EventArgs)
        ' The combined view writes the merged result into the foreground tick labels and hides
        ' both background panels.
        If chkShowCombined.Checked Then
            pbc1.Visible = False
            pbc2.Visible = False
            lblBackcolors.Visible = False
            lblForeColors.Text = "Combined Colors"

            For i As Integer = 0 To 15
                If colusagecomb(i) = 1 Then lstFCC(i).Text = "✔" Else lstFCC(i).Text = ""
            Next

            Me.Width = 570
        Else
            ' The width returns to the one the constructor chose from bIceColors.
            If bIceColors Then
                pbc2.Visible = True
                Me.Width = 1120 'Ice Colors Exist
            Else
                pbc2.Visible = False
                Me.Width = 850 'No Ice Colors
            End If
            lblBackcolors.Visible = True
            pbc1.Visible = True
            lblForeColors.Text = "Foreground Colors"

            'Put Back the Original stuff
            For i As Integer = 0 To 15
                ' The foreground ticks are rebuilt from colusage because the combined view
                ' overwrote them.
                If colusage(0, i) = 1 Then lstFCC(i).Text = "✔" Else lstFCC(i).Text = ""
                If colusage(1, i) = 1 Then lstBCC(i).Text = "✔" Else lstBCC(i).Text = ""
            Next
        End If
    End Sub
End Class

Partial Public Class CustomFontEditor
    ''' <summary>
    ''' Callers read the edited font through this property after the dialog closes with OK.
    ''' </summary>
    Public ReadOnly Property SystemFont As ISystemFont
        Get
            Return Me.CharSetEditor1.SystemFont
        End Get
    End Property

    Public Sub LoadFont(ByVal sysfnt As ISystemFont)
        CharSetEditor1.LoadFont(sysfnt)
    End Sub

    Private Sub CustomFontEditor_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' A save from the editor ends the dialog with OK.
    ''' </summary>
    Private Sub EditFinished(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CharSetEditor1.SystemFontSaved
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The editor's finished event closes the dialog as Cancel, so the caller can tell it apart
    ''' from a save.
    ''' </summary>
    Private Sub EditCancel(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CharSetEditor1.SystemFontEditFinished
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
