' Sets up a palette editor form: the constructor gives each added-color button an ID-based name
' starting at 16, a black color, a tooltip and the shared ColorButtons_Click handler, and wires
' the base-color buttons the same way except rBC0. Init either closes the form when the canvas has
' no custom palette, or keeps it in OrgPalette and loads it through InitPal.
Imports TorvoNor

Partial Public Class CustomPaletteEditor
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        ' IDs follow the order of pAddColors.Controls, so the first button becomes Color_16 and
        ' the next Color_17.
        Dim i As Integer = 16
        For Each rBC As ButtonWithBorder In pAddColors.Controls
            rBC.Name = "Color_" & i
            rBC.BackColor = Color.Black
            rBC.BorderColor = Color.Gray
            rBC.Cursor = Cursors.Hand
            ToolTip1.SetToolTip(rBC, "ID: " & i & ", R: 0, G: 0, B: 0")
            i += 1
            ' Removing first keeps a single subscription, so one click never runs the handler
            ' twice.
            RemoveHandler rBC.Click, AddressOf ColorButtons_Click
            AddHandler rBC.Click, AddressOf ColorButtons_Click
        Next

        For Each rBC As SpecialButton In pBaseColors.Controls
            ' Strips the first "rBC" regardless of case, so "rBC5" gives "5".
            Dim strID As String = StringExtensions.Replace(rBC.Name, "rBC", "", 1, 1, CompareMethod.Text)
            ToolTip1.SetToolTip(rBC, "ID: " & strID & ", R: 0, G: 0, B: 0")
            If rBC.Name <> "rBC0" Then
                RemoveHandler rBC.Click, AddressOf ColorButtons_Click
                AddHandler rBC.Click, AddressOf ColorButtons_Click
            End If
        Next
    End Sub

#Region "Properties"
    Public PaletteChanged As Boolean = False
    Public SelectedControlName As String = ""
#End Region

#Region "Control Events"

    Private Sub rBC0_Clicked(sender As Object, e As EventArgs) Handles rBC0.Click
        MsgBox("Color ID '0' (black) is fix and cannot be changed", MsgBoxStyle.OkOnly, "Warning!")
    End Sub

#End Region

#Region "Functions"
    ''' <summary>
    ''' Stops at the first position where the elements differ, so the order of elements counts.
    ''' </summary>
    Private Function CompareTwoArrays(ByVal arr1 As Array, ByVal arr2 As Array) As Boolean
        Dim ReturnValue As Boolean = True
        If arr1.Length <> arr2.Length Then
            ReturnValue = False
        Else
            For i As Integer = 0 To arr1.Length - 1
                If Not (Object.Equals(arr1(i), arr2(i))) Then
                    ReturnValue = False
                    Exit For
                End If
            Next
        End If
        Return ReturnValue
    End Function

    Public Sub Init(ByRef canvas As ICanvas)
        If Not canvas.bHasCustomPal Then
            Me.Close()
        Else
            OrgPalette = canvas.CustomPal
            InitPal(canvas.CustomPal)
        End If
    End Sub

#End Region

End Class
