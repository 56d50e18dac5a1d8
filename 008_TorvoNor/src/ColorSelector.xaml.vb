Partial Public Class ColorSelector
    Inherits System.Windows.Controls.UserControl

End Class
