Namespace Fonts

    ''' <summary>
    ''' Binds only the types of a saved AnsiFont (AnsiFonts.SaveList and SaveSingleItem, the same
    ''' items as in a .TDFX file): the font, its character list, characters, cells and smush
    ''' points, their rows, the two enums and the preview pictures. Any other type stops the read.
    ''' </summary>
    Friend Class AnsiFontBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Private Shared ReadOnly FontTypes As Type() = {GetType(AnsiFont), GetType(AnsiFontCharacterList), GetType(AnsiFontCharacter),
                                                       GetType(ScreenChar), GetType(SmushPoint), GetType(ArrayList), GetType(eAnsiFontTypes),
                                                       GetType(eLetterCase), GetType(Bitmap)}

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            ' Any version of the assembly, as the formatter's own lookup by simple name; a typed
            ' array field (SmushPoint(), the list's AnsiFontCharacter()) comes by its array name.
            Dim sAssembly As String = New System.Reflection.AssemblyName(assemblyName).Name
            For Each t As Type In FontTypes
                If t.Assembly.GetName.Name = sAssembly Then
                    If typeName = t.FullName Then Return t
                    If typeName = t.FullName & "[]" Then Return t.MakeArrayType
                End If
            Next
            Throw New System.Runtime.Serialization.SerializationException("A font holds no " & typeName & ".")
        End Function
    End Class

End Namespace
