' Partial, designer-generated part of a dialog form built on DialogFormTemplate; it declares the
' form's controls as WithEvents fields and overrides Dispose so the designer's component container
' is released before the base form cleans up. The controls come in numbered groups of a panel, a
' label and a button. It also holds a private two-dimensional byte array that is not yet allocated
' here.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ColorsUsed
    Inherits DialogFormTemplate

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures MyBase.Dispose still runs even if disposing the component container
        ' throws, so the base form's own cleanup is never skipped.
        Try
            ' Managed components are released only on an explicit Dispose call (disposing True),
            ' not on the finalizer path; components stays Nothing when the designer added no
            ' non-visual components, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs after the form's own container is released, so the base form disposes its
            ' controls last.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method in the class attach to these controls' events through a Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents bblc2 As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    ''' <summary>
    ''' The suffixes 0, 1 and 8 through 15 each appear on one bp panel, one blblchkc label and one
    ''' bblc button; suffix 2 appears only on bblc2, next to the separately named pbc2.
    ''' </summary>
    Friend WithEvents bp1 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc1 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents bblc1 As System.Windows.Forms.Button
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents bp0 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc0 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents bblc0 As System.Windows.Forms.Button
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents pbc2 As System.Windows.Forms.Panel
    Friend WithEvents bp15 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc15 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents bblc15 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents bp11 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents bblc11 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents bp12 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents bblc12 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents bp13 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents bblc13 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents bp14 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc14 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents bblc14 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents bp10 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc10 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents bblc10 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents bp9 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc9 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents bblc9 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents bp8 As System.Windows.Forms.Panel
    Friend WithEvents blblchkc8 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents bblc8 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chkShowCombined As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' A class-level Dim is Private; the two-dimensional Byte array is Nothing until something
    ''' assigns or ReDims it, so it must be sized before any element is read.
    ''' </summary>
    Dim colusage(,) As Byte

End Class
