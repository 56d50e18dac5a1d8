' Declares the form's status strip and its four status labels as public WithEvents fields.
Imports System.Drawing.Imaging
Partial Public Class FontManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses bind here; assigning a new instance moves those handlers to
    ''' it.
    ''' </summary>
    Public WithEvents Status As System.Windows.Forms.StatusStrip
    Public WithEvents lblX As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents lblY As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents lblBackColor As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents lblChars As System.Windows.Forms.ToolStripStatusLabel
End Class
