Partial Public Class AnsiEditor

    ''' <summary>
    ''' The Font Manager tab is active and shows its font list, not the font editor: keys then move
    ''' through the list (as KeyProcessing hands them to FontList).
    ''' </summary>
    Public ReadOnly Property isFontManagerListMode As Boolean
        Get
            Return GlobalSupport.GlobalSupport_Variables.oPaintSettings.FontManagerActive AndAlso Not GlobalSupport.GlobalSupport_Variables.oPaintSettings.FontManagerEditMode
        End Get
    End Property

End Class
