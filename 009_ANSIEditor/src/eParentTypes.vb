''' <summary>
''' Parent kinds: none (0), a control, or a form.
''' </summary>
Public Enum eParentTypes
    None
    Control
    Form
End Enum
