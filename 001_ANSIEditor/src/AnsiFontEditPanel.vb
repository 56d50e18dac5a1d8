' Provides a panel for editing an ANSI font: it holds the font being edited, tracks the selected
' character and the ones before it, and switches buttons on and off as edit mode, unsaved changes
' and copy mode change. Assigning AnsiFont is the full reset path. It clears the selection and
' copy mode, may reload the preview page, rebuilds the letters and raises AnsiFontChanged only
' when a different font arrives. The Mode, HasChanges and CopyFontMode setters do nothing when
' given their current value. Mode raises ModeChanged once SetMode has run.
Imports ANSI_Editor.Fonts
Imports Ionic.Zip
Imports ANSI_Editor.GlobalSupport.GlobalSupport_Variables
Imports ANSI_Editor.GlobalSupport.CommonBase.Array2dExtension
Imports ANSI_Editor.GlobalSupport.InterfaceRoutines


Partial Public Class AnsiFontEditPanel
    Inherits Panel

#Region "Private Member Variables"

    ''' <summary>
    ''' Backing field for AnsiFont. Both setters below leave it and _WorkFont pointing at the same
    ''' font object.
    ''' </summary>
    Private _AnsiFont As ATEFont

    Private _WorkFont As AnsiFont

    Private components As System.ComponentModel.IContainer

#End Region

#Region "Events"

    Public Event ModeChanged As ModeChangedEventHandler
    Public Event SelectedCharChanged As SelectedCharChangedEventHandler
    Public Event AnsiFontChanged As AnsiFontChangedEventHandler
    Public Event ActionTriggered As ActionTriggeredEventHandler

#End Region

#Region "Properties"

    ''' <summary>
    ''' Read from the global settings on every access, so the panel keeps no copy of its own.
    ''' </summary>
    Public ReadOnly Property ShowHardSpaces As Boolean
        Get
            Return GlobalSupport.GlobalSupport_Variables.oSettings.ShowHardSpaces
        End Get
    End Property
    Public ReadOnly Property FirstDefinedChar As Integer
        Get
            Return _FirstDefinedChar
        End Get
    End Property
    Public Property WorkFont As AnsiFont
        Get
            Return _WorkFont
        End Get
        Set(value As AnsiFont)
            ' Writes both fields directly. None of the AnsiFont setter's selection reset, preview
            ' reload, letter rebuild or AnsiFontChanged event happens here.
            _WorkFont = value
            _AnsiFont = _WorkFont
        End Set
    End Property
    Public Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
        Set(value As Boolean)
            ' The icon save and abort buttons are switched only in Edit mode. In any other mode
            ' they keep whatever state they had. For example, setting True outside Edit enables
            ' btnSaveChar but leaves btnIconSaveChar unchanged.
            If Not value.Equals(_HasChanges) Then
                _HasChanges = value
                If _HasChanges Then
                    btnSaveChar.Enabled = True
                    btnAbortChar.Enabled = True
                    If _mode = eMode.Edit Then
                        btnIconAbortChar.Enabled = True
                        btnIconSaveChar.Enabled = True
                    End If
                Else
                    btnSaveChar.Enabled = False
                    btnAbortChar.Enabled = False
                    If _mode = eMode.Edit Then
                        btnIconAbortChar.Enabled = False
                        btnIconSaveChar.Enabled = False
                    End If
                End If
            End If
        End Set
    End Property
    Public Property AnsiFont As ATEFont
        Get
            Return _AnsiFont
        End Get
        Set(value As ATEFont)
            Dim fName As String
            ' Measured before the field is overwritten. Object.Equals is true for two Nothing
            ' values, so clearing an already empty panel raises no AnsiFontChanged.
            Dim bFontChanged As Boolean = Not Object.Equals(_AnsiFont, value)
            ' Goes through the SelectedChar setter, which calls SelectChar(-1) only if a character
            ' is currently selected. The two history fields are then reset directly.
            SelectedChar = -1
            _PreviousChar = -1
            _PreviousPreviousChar = -1
            ' Leaving copy mode here puts the editing buttons back before the new font is shown.
            CopyFontMode = False
            ' Layout stays suspended until ResumeLayout below, so rebuilding the letters does not
            ' trigger repeated relayouts.
            SuspendLayout()
            _AnsiFont = value
            ' The preview page is reloaded only when the global flag is set, a font was given and
            ' its file exists. In every other case pagePreview keeps its previous content.
            If GlobalSupport.GlobalSupport_Variables.UseICanvas4FntPreview AndAlso value IsNot Nothing Then
                fName = ATEFont.GetFontFileName(value.ChunkData.AFNT.MAIN.ID)
                If IO.File.Exists(fName) Then
                    Call pagePreview.LoadAteFont(fName)
                End If
            End If
            pPreview.AutoScrollPosition = New Point(0, 0)
            ' Runs with _AnsiFont already holding the new value.
            UpdateLetters()
            If _AnsiFont Is Nothing Then
                _WorkFont = Nothing
            Else
                _WorkFont = _AnsiFont
                lblFontName.Text = _AnsiFont.ChunkData.AFNT.MAIN.NAME
            End If

            ResumeLayout(False)
            PerformLayout()
            ' Raised last, after layout has resumed, so handlers see the finished panel.
            If bFontChanged Then
                RaiseEvent AnsiFontChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property
    Friend WithEvents pLetters As Panel
    Friend WithEvents pActions As FlowLayoutPanel
    Friend WithEvents pDetail As Panel
    Friend WithEvents pPreview As Panel
    Friend WithEvents pEdit As Panel
    Friend WithEvents picPreview As PictureBox
    Friend WithEvents pagePreview As Page
    Public Property CopyFontMode As Boolean
        Get
            Return _CopyFontMode
        End Get
        Set(value As Boolean)
            ' Entering copy mode disables every edit and save button and leaves only the two
            ' abort-copy buttons active. Leaving it re-enables the editing buttons
            ' unconditionally, while save and abort char follow HasChanges. Unlike HasChanges, the
            ' icon buttons here are set whatever the mode is.
            If Not value.Equals(_CopyFontMode) Then
                _CopyFontMode = value
                If _CopyFontMode Then
                    btnAbortChar.Enabled = False
                    btnAbortCopy.Enabled = True
                    btnAddCol.Enabled = False
                    btnAddRow.Enabled = False
                    btnDelCol.Enabled = False
                    btnDelRow.Enabled = False
                    btnEndEdit.Enabled = False
                    btnSaveFont.Enabled = False
                    btnSaveChar.Enabled = False
                    btnCopyChar.Enabled = False
                    btnDeleteChar.Enabled = False

                    btnIconAbortChar.Enabled = False
                    btnIconSaveChar.Enabled = False
                    btnIconAbortCopy.Enabled = True
                    btnIconAddCol.Enabled = False
                    btnIconAddRow.Enabled = False
                    btnIconDelRow.Enabled = False
                    btnIconDelCol.Enabled = False
                    btnIconEndEdit.Enabled = False
                    btnIconSaveFont.Enabled = False
                    btnIconCopyChar.Enabled = False
                    btnIconDeleteChar.Enabled = False
                Else
                    If HasChanges Then
                        btnAbortChar.Enabled = True
                        btnSaveChar.Enabled = True
                        btnIconAbortChar.Enabled = True
                        btnIconSaveChar.Enabled = True
                    Else
                        btnAbortChar.Enabled = False
                        btnSaveChar.Enabled = False
                        btnIconAbortChar.Enabled = False
                        btnIconSaveChar.Enabled = False
                    End If
                    btnDeleteChar.Enabled = True
                    btnSaveFont.Enabled = True
                    btnAbortCopy.Enabled = False
                    btnCopyChar.Enabled = True
                    btnAddCol.Enabled = True
                    btnAddRow.Enabled = True
                    btnDelCol.Enabled = True
                    btnDelRow.Enabled = True
                    btnEndEdit.Enabled = True

                    btnIconAbortCopy.Enabled = False
                    btnIconAddCol.Enabled = True
                    btnIconAddRow.Enabled = True
                    btnIconDelRow.Enabled = True
                    btnIconDelCol.Enabled = True
                    btnIconEndEdit.Enabled = True
                    btnIconSaveFont.Enabled = True
                    btnIconCopyChar.Enabled = True
                    btnIconDeleteChar.Enabled = True
                End If

                ' Mirrored into the shared paint settings so code outside this panel can see
                ' whether character copy mode is on.
                oPaintSettings.FontManagerCopyCharMode = value
            End If
        End Set
    End Property
    Friend WithEvents btnEditFont As TorvoNor.SpecialButton
    Friend WithEvents btnEndEdit As TorvoNor.SpecialButton
    Friend WithEvents btnSaveFont As TorvoNor.SpecialButton
    Friend WithEvents btnSaveChar As TorvoNor.SpecialButton
    Friend WithEvents btnAbortChar As TorvoNor.SpecialButton
    Friend WithEvents btnCopyChar As TorvoNor.SpecialButton
    Friend WithEvents btnAbortCopy As TorvoNor.SpecialButton
    Friend WithEvents btnAddRow As TorvoNor.SpecialButton
    Friend WithEvents btnDelRow As TorvoNor.SpecialButton
    Friend WithEvents btnAddCol As TorvoNor.SpecialButton
    Friend WithEvents btnDelCol As TorvoNor.SpecialButton
    Friend WithEvents btnDeleteChar As TorvoNor.SpecialButton
    Friend WithEvents pchrs2 As Panel
    Friend WithEvents pchrs1 As Panel
    Friend WithEvents c126 As CheckBox
    Friend WithEvents c125 As CheckBox
    Friend WithEvents c124 As CheckBox
    Friend WithEvents c123 As CheckBox
    Friend WithEvents c122 As CheckBox
    Friend WithEvents c121 As CheckBox
    Friend WithEvents c120 As CheckBox
    Friend WithEvents c119 As CheckBox
    Friend WithEvents c118 As CheckBox
    Friend WithEvents c117 As CheckBox
    Friend WithEvents c116 As CheckBox
    Friend WithEvents c115 As CheckBox
    Public ReadOnly Property PreviousChar As Integer
        Get
            Return _PreviousChar
        End Get
    End Property
    Public Property SelectedChar As Integer
        Get
            Return _SelectedChar
        End Get
        Set(value As Integer)
            ' The value -1 clears the selection through SelectChar. Any other value looks up the
            ' checkbox named "c" plus the number inside pLetters (122 gives "c122") and sends it
            ' to charselected as if it had been clicked.
            If Not value.Equals(_SelectedChar) Then
                If value = -1 Then
                    SelectChar(value)
                Else
                    charselected(DirectCast(ControlByName("c" & value.ToString, pLetters, 3), CheckBox), EventArgs.Empty)
                End If

            End If
        End Set
    End Property
    Public ReadOnly Property SelectedCharIdx As Integer
        Get
            ' Returns -1 whenever nothing is selected, even if _SelectedCharIdx still holds an
            ' older index.
            If SelectedChar = -1 Then
                Return -1
            Else
                Return _SelectedCharIdx
            End If
        End Get
    End Property
    Friend WithEvents pCanvas As Panel
    Public Property Picture As Bitmap
        Get
            ' Assumes the preview image is a Bitmap, since DirectCast fails for any other Image
            ' type.
            Return DirectCast(picPreview.Image, Bitmap)
        End Get
        Set(value As Bitmap)
            ' Layout of pDetail is suspended around the image swap so it relays out once
            ' afterwards.
            pDetail.SuspendLayout()
            picPreview.Image = value
            pDetail.ResumeLayout(False)
            pDetail.PerformLayout()
        End Set
    End Property
    Public Property Mode As eMode
        Get
            Return _mode
        End Get
        Set(value As eMode)
            ' SetMode adjusts the UI before ModeChanged is raised, so handlers already see the new
            ' mode applied.
            If Not value.Equals(_mode) Then
                _mode = value
                SetMode(_mode)
                RaiseEvent ModeChanged(Me, _mode)
            End If
        End Set
    End Property

#End Region

End Class
