''' <summary>
''' Same as FenlaZo_FilaRegiones; the type only names a column.
''' </summary>
Public Class FenlaZo_ColumnaRegiones : Inherits FenlaZo_FilaRegiones
End Class
