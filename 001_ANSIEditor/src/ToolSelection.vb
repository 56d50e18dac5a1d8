''' <summary>
''' The tool panel of the main window: one button per edit tool of oEditTools (icon and label, in
''' Priority order, so Alt+0...9 address them by position) and, below them, ToolPanel, which holds
''' the options panel of the selected tool.
''' </summary>
Public Class ToolSelection
    Inherits UserControl

    Public WithEvents ToolPanel As New Panel
    ''' <summary>
    ''' Set while this control hands a selection on to the paint settings, so the editor does not
    ''' write it back.
    ''' </summary>
    Public isUpdating As Boolean = False
    Private ToolButtons As New List(Of RadioButton)
    Private ToolTips As New ToolTip
    Private _SelectedID As String = ""
    Private _SelectedIndex As Integer = -1
    Private Const ButtonHeight As Integer = 26

    Public Sub New()
        ToolPanel.Name = "ToolPanel"
        ToolPanel.Margin = New Padding(0)
        ToolPanel.Size = New Size(245, 75)
        Controls.Add(ToolPanel)
        If GlobalSupport.GlobalSupport_Variables.oEditTools IsNot Nothing Then
            For i As Integer = 0 To GlobalSupport.GlobalSupport_Variables.oEditTools.Count - 1
                Dim tool As IEditTool = GlobalSupport.GlobalSupport_Variables.oEditTools(i)
                Dim btn As New RadioButton
                btn.Name = "tool_" & i
                btn.Appearance = Appearance.Button
                btn.AutoCheck = False
                btn.FlatStyle = FlatStyle.Flat
                btn.Image = tool.ToolboxIcon
                btn.ImageAlign = ContentAlignment.MiddleLeft
                btn.Text = tool.ToolLabel
                btn.TextAlign = ContentAlignment.MiddleLeft
                btn.TextImageRelation = TextImageRelation.ImageBeforeText
                btn.Tag = tool.ID
                btn.Margin = New Padding(0)
                btn.Height = ButtonHeight
                ToolTips.SetToolTip(btn, tool.ToolLabel & If(i < 10, " (Alt+" & i & ")", ""))
                AddHandler btn.Click, AddressOf ToolButton_Click
                ToolButtons.Add(btn)
                Controls.Add(btn)
            Next
        End If
        RearrangeControls()
    End Sub

    Public Property SelectedID As String
        Get
            Return _SelectedID
        End Get
        Set(value As String)
            _SelectedID = value
            _SelectedIndex = -1
            For i As Integer = 0 To ToolButtons.Count - 1
                ToolButtons(i).Checked = (ToolButtons(i).Tag.ToString = value)
                ToolButtons(i).BackColor = If(ToolButtons(i).Checked, SystemColors.Highlight, SystemColors.Control)
                If ToolButtons(i).Checked Then _SelectedIndex = i
            Next
            ' A tool chosen here becomes the paint settings' edit tool, which switches the tool.
            If value <> "" AndAlso Not isUpdating AndAlso GlobalSupport.GlobalSupport_Variables.oPaintSettings IsNot Nothing Then
                If GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool <> value Then
                    isUpdating = True
                    GlobalSupport.GlobalSupport_Variables.oPaintSettings.EditTool = value
                    isUpdating = False
                End If
            End If
        End Set
    End Property

    Public Property SelectedIndex As Integer
        Get
            Return _SelectedIndex
        End Get
        Set(value As Integer)
            If value > -1 And value < ToolButtons.Count Then
                SelectedID = ToolButtons(value).Tag.ToString
            Else
                _SelectedIndex = value
            End If
        End Set
    End Property

    Public Sub SelectToolByIndex(ByVal index As Integer)
        If index > -1 And index < ToolButtons.Count Then SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Two buttons a row, ToolPanel below them; the control's height follows ToolPanel's.
    ''' </summary>
    Public Sub RearrangeControls()
        Dim bw As Integer = ClientSize.Width \ 2
        For i As Integer = 0 To ToolButtons.Count - 1
            ToolButtons(i).Location = New Point((i Mod 2) * bw, (i \ 2) * ButtonHeight)
            ToolButtons(i).Width = bw
        Next
        ToolPanel.Location = New Point(0, ((ToolButtons.Count + 1) \ 2) * ButtonHeight + 2)
        ToolPanel.Width = ClientSize.Width
        Height = ToolPanel.Bottom + (Height - ClientSize.Height)
    End Sub

    Private Sub ToolButton_Click(sender As Object, e As EventArgs)
        SelectedID = CType(sender, RadioButton).Tag.ToString
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        If ToolPanel.Width <> ClientSize.Width Then RearrangeControls()
    End Sub
End Class
