''' <summary>
''' Declares operations to stop, resume and reset key input and to manage the hold-down timer and
''' its check interval.
''' </summary>
Public Interface ICustomKeyboardControl
  Sub ResetHoldDownTimer()
  Sub ResetHoldDownCheckIntervall()
  Sub AdjustHoldDownCheckIntervall()
  Sub StopKeyInput()
  Sub ResetKeyState()
  Sub ResumeKeyInput()

End Interface
