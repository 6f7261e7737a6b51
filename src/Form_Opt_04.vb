Imports System.Windows.Forms


Partial Public Class Form_Opt
    Inherits System.Windows.Forms.Form


End Class
