' Stand-in for the maker's OzDGV grid control, which can't be had: a plain DataGridView.
' The program uses no member of its own (settings pane item grid, Form_Opt _DGV_Item).
Namespace OzDGV
    Public Class OzDGV
        Inherits DataGridView
    End Class
End Namespace
