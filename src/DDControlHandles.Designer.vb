Partial Class DDControlHandles
    Inherits System.Windows.Forms.UserControl

End Class
