Namespace GlobalSupport
    ''' <summary>
    ''' The editor's application-wide state. MainModule.Main and the main window set it; the
    ''' canvas, the font manager and the tools read it.
    ''' </summary>
    Public Module GlobalSupport_Variables

        Public oSettings As Settings
        Public oPaintSettings As PaintSettings
        Public oEditTools As EditToolCollection
        Public oSelectionTools As SelectionToolCollection
        Public oSubFonts As Fonts.FntMgr_SubFonts
        Public oSystems As Fonts.FntMgr_Systems

        ''' <summary>
        ''' The F-key character sets of the current code-page font (FntMgr fills it).
        ''' </summary>
        Public aCharSets As CharacterFKeys
        Public Hardspace As Byte = 0
        Public EndMarker As Byte = 255

        ''' <summary>
        ''' The block cut or copied by a selection tool; Ctrl+V pastes it.
        ''' </summary>
        Public ClipBoardDataObject As ScreenCharPage

        Public UseICanvas4FntPreview As Boolean = True

        ''' <summary>
        ''' The ANSI font that typing draws with while bFontDrawMode is set.
        ''' </summary>
        Public DrawFont As Fonts.AnsiFont
        Public bFontDrawMode As Boolean = False

        Public aColorNames As String() = {"Black", "Blue", "Green", "Cyan", "Red", "Magenta", "Brown", "Light Gray",
                                          "Dark Gray", "Light Blue", "Light Green", "Light Cyan", "Light Red", "Light Magenta", "Yellow", "White"}

        ''' <summary>
        ''' SGR colour codes of the eight DOS colours (DOS order blue before red, ANSI order red first).
        ''' </summary>
        Public AnsiForeColors As Integer() = {30, 34, 32, 36, 31, 35, 33, 37}
        Public AnsiBackColors As Integer() = {40, 44, 42, 46, 41, 45, 43, 47}

    End Module
End Namespace
