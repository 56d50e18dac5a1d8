Partial Class KeyboardAndMouseV3
    Inherits System.Windows.Forms.Form

    Private WithEvents components As System.ComponentModel.IContainer

End Class
