' Declares the controls of a Windows Forms dialog as WithEvents fields, so event handlers can bind
' to them through Handles clauses. The Imports line lets members of SystemFontsManager be used
' unqualified in this file. The fields fall into two mirrored sets, F6 and F7. Each set has a
' panel, a caption label, a second panel and twelve picture boxes suffixed F1 to F12, with runs of
' numbered labels beside them. Custom buttons, file dialogs, a tooltip, a labeled text box and a
' private CharSelector reference complete the declarations.
Imports ANSI_Editor.SystemFontsManager

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CustomKeySetEditor
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Nine labels numbered 83 through 91, ahead of the F7 set; nothing in these declarations ties
    ''' them to a group, so their role comes only from how the form lays them out.
    ''' </summary>
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    ''' <summary>
    ''' The F7 set starts here: group panel, caption label and character panel, then picture boxes
    ''' declared from F12 down to F1. The order of declaration does not affect layout.
    ''' </summary>
    Friend WithEvents GroupPanelF7 As System.Windows.Forms.Panel
    Friend WithEvents groupLabelF7 As System.Windows.Forms.Label
    Friend WithEvents pCharsF7 As System.Windows.Forms.Panel
    Friend WithEvents F7imgF12 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF11 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF10 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF9 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF8 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF7 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF6 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF5 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF4 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF3 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF2 As System.Windows.Forms.PictureBox
    Friend WithEvents F7imgF1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Twelve numbered labels sit between the two sets; the count matches the twelve picture boxes
    ''' in each set, but the declarations themselves do not pair them.
    ''' </summary>
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    ''' <summary>
    ''' The F6 set has the same shape as the F7 set, so a control added to or removed from one set
    ''' should be mirrored in the other to keep them alike.
    ''' </summary>
    Friend WithEvents GroupPanelF6 As System.Windows.Forms.Panel
    Friend WithEvents groupLabelF6 As System.Windows.Forms.Label
    Friend WithEvents pCharsF6 As System.Windows.Forms.Panel
    Friend WithEvents F6imgF12 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF11 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF10 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF9 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF8 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF7 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF6 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF5 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF4 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF3 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF2 As System.Windows.Forms.PictureBox
    Friend WithEvents F6imgF1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    ''' <summary>
    ''' SpecialButton comes from the TorvoNor namespace; declaring these buttons WithEvents is what
    ''' lets handler methods subscribe with Handles.
    ''' </summary>
    Friend WithEvents btnImport As TorvoNor.SpecialButton
    Friend WithEvents btnExport As TorvoNor.SpecialButton
    Friend WithEvents btnEndFontEdit As TorvoNor.SpecialButton
    Friend WithEvents btnSaveFntFile As TorvoNor.SpecialButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Both file dialogs are form-level fields, so one instance of each is reused across calls.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtLabel As TorvoNor.LabeledTextBox
    Friend WithEvents btnSetDefault As TorvoNor.SpecialButton

    ''' <summary>
    ''' Unlike the controls above, this field is Private and not WithEvents, so it cannot appear in
    ''' a Handles clause and any of its events would need AddHandler.
    ''' </summary>
    Private _CharSelector As CharSelector
End Class
