Partial Public Class Form_Graf
    Inherits System.Windows.Forms.Form

End Class
