''' <summary>
''' Shows a rectangular block of cells both by rows and by columns. The constructor walks a
''' two-dimensional cell array twice, once row by row and once column by column. Both lists
''' therefore hold the same cell objects, and a value written through one list shows in the other.
''' getCasilla reads through the row list.
''' </summary>
Public Class FenlaZo_Region
#Region "Variables Privadas"
  Private _numeroFilas As Integer
  Private _numeroColumnas As Integer
  Private _filas As New ArrayList
  Private _columnas As New ArrayList
#End Region
#Region "Propiedades Públicas"

  Public ReadOnly Property NumeroFilas() As Integer
    Get
      Return (_numeroFilas)
    End Get
  End Property
  Public ReadOnly Property NumeroColumnas() As Integer
    Get
      Return (_numeroColumnas)
    End Get
  End Property
#End Region

#Region "Constructores"

  ''' <summary>
  ''' Expects a two-dimensional array of FenlaZo_Casilla, with dimension 0 as rows and dimension
  ''' 1 as columns.
  ''' </summary>
  Public Sub New(ByVal arrayCasillas As Array)
    ' For a 2x3 block, NumeroFilas is 2 and NumeroColumnas is 3. That gives two rows of three
    ' cells and three columns of two cells.
    _numeroFilas = arrayCasillas.GetLength(0)
    _numeroColumnas = arrayCasillas.GetLength(1)
    Dim nuevaColumnaCasillas As FenlaZo_ColumnaCasillas
    Dim nuevaFilaCasillas As FenlaZo_FilaCasillas
    Dim j, i As Integer
    For j = 0 To _numeroFilas - 1
      nuevaFilaCasillas = New FenlaZo_FilaCasillas
      For i = 0 To _numeroColumnas - 1
        nuevaFilaCasillas.anadeCasilla(arrayCasillas.GetValue(j, i))
      Next i
      _filas.Add(nuevaFilaCasillas)
    Next j
    For i = 0 To _numeroColumnas - 1
      nuevaColumnaCasillas = New FenlaZo_ColumnaCasillas
      For j = 0 To _numeroFilas - 1
        nuevaColumnaCasillas.anadeCasilla(arrayCasillas.GetValue(j, i))
      Next j
      _columnas.Add(nuevaColumnaCasillas)
    Next i
  End Sub
#End Region
#Region "Métodos Públicos"
  Public Function getCasilla(ByVal fila As Integer, ByVal columna As Integer) As FenlaZo_Casilla
    ' The row index comes first, then the column within that row.
    Return getFilaCasillas(fila).getCasilla(columna)
  End Function
  Public Function getFilaCasillas(ByVal indice As Integer) As FenlaZo_FilaCasillas
    Return (CType(_filas(indice), FenlaZo_FilaCasillas))
  End Function
  Public Function getColumnaCasillas(ByVal indice As Integer) As FenlaZo_ColumnaCasillas
    Return (CType(_columnas(indice), FenlaZo_ColumnaCasillas))
  End Function
#End Region
End Class
