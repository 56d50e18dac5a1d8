''' <summary>
''' holds data required for processing input events such 
''' 
''' </summary>
''' <remarks></remarks>
Public Class InputEventArg
    Inherits EventArgs
    ''' <summary>
    ''' Each public constructor sets one or both events; any event not passed in stays Nothing, so a
    ''' reader must test which one is present.
    ''' </summary>
    Public Sub New(ByVal arg As KeyPressEvent)
        KeyPressEvent = arg
    End Sub
    Public Sub New(ByVal arg As KeyboardEvent)
        KeyboardEvent = arg
    End Sub
    Public Sub New(ByVal kpressarg As KeyPressEvent, ByVal kbdarg As KeyboardEvent)
        KeyPressEvent = kpressarg
        KeyboardEvent = kbdarg
    End Sub
    ''' <summary>
    ''' Being Private, this prevents creating an instance with neither event set.
    ''' </summary>
    Private Sub New()

    End Sub
    Private _KeyPressEvent As KeyPressEvent = Nothing
    Private _KeyboardEvent As KeyboardEvent = Nothing
    ''' <summary>
    ''' The setters are Private, so both values are fixed once the constructor returns.
    ''' </summary>
    Public Property KeyPressEvent As KeyPressEvent
        Get
            Return _KeyPressEvent
        End Get
        Private Set(value As KeyPressEvent)
            _KeyPressEvent = value
        End Set
    End Property
    Public Property KeyboardEvent As KeyboardEvent
        Get
            Return _KeyboardEvent
        End Get
        Private Set(value As KeyboardEvent)
            _KeyboardEvent = value
        End Set
    End Property
End Class
