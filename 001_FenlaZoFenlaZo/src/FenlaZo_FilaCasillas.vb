''' <summary>
''' An ordered list of cells for one line of the grid, read back by zero-based index.
''' </summary>
Public Class FenlaZo_FilaCasillas
  Private _casillas As New ArrayList

  Public Function getCasilla(ByVal indice As Integer) As FenlaZo_Casilla
    Return CType(_casillas(indice), FenlaZo_Casilla)
  End Function
  Public Sub anadeCasilla(ByVal nuevaCasilla As FenlaZo_Casilla)
    _casillas.Add(nuevaCasilla)
  End Sub
End Class
