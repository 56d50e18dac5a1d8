Public Enum ImageBoxGridDisplayMode
    ''' <summary>
    ''' None is 0, so it is the value of an unset field.
    ''' </summary>
    None
    '''<summary>
    '''Only draw pixels in view
    '''</summary>
    Client
    '''<summary>
    '''Draw pixels in entire Image
    '''</summary>
    Image
End Enum
