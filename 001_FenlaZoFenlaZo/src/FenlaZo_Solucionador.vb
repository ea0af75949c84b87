''' <summary>
''' Holds a FenlaZo_Sudoku field and a shared public Object array, metodoIntermedioUno.
''' </summary>
Public Class FenlaZo_Solucionador
  Dim _sudoku As FenlaZo_Sudoku
  Public Shared metodoIntermedioUno() As Object

End Class
