' Declares the fields of a designer-generated partial Windows Forms class: seventy-two
' ButtonWithBorder controls, a ColorPicker, three labels, export and import buttons, and a pair of
' save and open file dialogs. Two Color arrays hold palettes: the original one privately and the
' updated one publicly, so code outside the form can read it. A WithEvents Control field holds
' whichever control is currently selected, and its event handlers follow whatever object is
' assigned to it. Importing the Marshal class makes its shared members callable without
' qualification anywhere in this partial class.
Imports System.Runtime.InteropServices.Marshal
Imports TorvoNor
Imports RentaZa

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CustomPaletteEditor
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These seventy-two ButtonWithBorder fields are numbered 168 to 239 with none missing. Because
    ''' each is Friend WithEvents, any method in the class can attach to its events with a Handles
    ''' clause, and other code in the same assembly can reach it directly.
    ''' </summary>
    Friend WithEvents ButtonWithBorder168 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder169 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder170 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder171 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder172 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder173 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder174 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder175 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder176 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder177 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder178 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder179 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder180 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder181 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder182 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder183 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder184 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder185 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder186 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder187 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder188 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder189 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder190 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder191 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder192 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder193 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder194 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder195 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder196 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder197 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder198 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder199 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder200 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder201 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder202 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder203 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder204 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder205 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder206 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder207 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder208 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder209 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder210 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder211 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder212 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder213 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder214 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder215 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder216 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder217 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder218 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder219 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder221 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder222 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder223 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder224 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder225 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder226 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder227 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder228 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder229 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder230 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder231 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder232 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder233 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder234 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder235 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder236 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder237 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder238 As TorvoNor.ButtonWithBorder
    Friend WithEvents ButtonWithBorder239 As TorvoNor.ButtonWithBorder
    ''' <summary>
    ''' ButtonWithBorder220 is declared after 239, but the order of field declarations has no effect
    ''' at runtime. On-screen position and tab order come from the properties set on each control,
    ''' not from where its field appears here.
    ''' </summary>
    Friend WithEvents ButtonWithBorder220 As TorvoNor.ButtonWithBorder
    ''' <summary>
    ''' Declared WithEvents, so the class can handle the picker's events through Handles clauses on
    ''' this field.
    ''' </summary>
    Friend WithEvents ColorPicker1 As TorvoNor.ColorPicker
    Friend WithEvents lblAddColors As Label
    Friend WithEvents txtColorID As Label
    ''' <summary>
    ''' Both are SpecialButton rather than ButtonWithBorder, so their events and properties are
    ''' those of that other TorvoNor type.
    ''' </summary>
    Friend WithEvents btnExport As TorvoNor.SpecialButton
    Friend WithEvents btnImport As TorvoNor.SpecialButton
    ''' <summary>
    ''' These dialogs show nothing on their own; each appears only when ShowDialog is called, and
    ''' the chosen path is read from its FileName property afterwards.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents labelSelColorID As Label

    ''' <summary>
    ''' The array is declared without a size, so it is Nothing until something assigns it, and
    ''' indexing it before then throws a NullReferenceException.
    ''' </summary>
    Private OrgPalette() As Color
    ''' <summary>
    ''' Public and unsized like OrgPalette, so it stays Nothing until it is assigned. Keeping it
    ''' separate from OrgPalette lets the two palettes differ.
    ''' </summary>
    Public UpdatedPalette() As Color
    ''' <summary>
    ''' Dim at class level makes this field Private. Because it is WithEvents, assigning a new
    ''' control detaches the Handles-bound handlers from the previous control and attaches them to
    ''' the new one, and assigning Nothing detaches them entirely.
    ''' </summary>
    Dim WithEvents SelectedControl As Control



End Class
