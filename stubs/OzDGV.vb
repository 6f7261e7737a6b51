' Stand-in for the maker's OzDGV grid control, which can't be had: a plain DataGridView.
' The program uses no member of its own (settings pane item grid, Form_Opt _DGV_Item).
' Two things Mono's DataGridView needs when a data source is given: its window is made then,
' because Mono binds again when the window is made and that would drop the column set-up the
' program does right after binding; and rows are made tall enough for the cell font (Mono
' draws no text in a text cell whose line does not fit, and its stand-in fonts for the
' Japanese ones are taller).
Namespace OzDGV
    Public Class OzDGV
        Inherits DataGridView

        Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
            Dim f As Font = DefaultCellStyle.Font
            If f Is Nothing Then f = Font
            RowTemplate.Height = Math.Max(RowTemplate.Height, TextRenderer.MeasureText("日", f).Height + 4)
            If Not IsHandleCreated Then CreateHandle()
            MyBase.OnDataSourceChanged(e)
        End Sub
    End Class
End Namespace
