''' <summary>
''' Same as FenlaZo_FilaCasillas; the type only names a column of cells.
''' </summary>
Public Class FenlaZo_ColumnaCasillas : Inherits FenlaZo_FilaCasillas
End Class
