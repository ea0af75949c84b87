''' <summary>
''' Keeps a sudoku grid of FenlaZo_Casilla objects on top of the Sudoku base class, and exposes it
''' by rows, columns and blocks that share the same cell objects. A puzzle comes either from
''' generaPuzzle, which flags the grid as generated and writes the generated clues, or from cells
''' the caller fills and marks as clues. getProblema turns that state into a jagged integer array.
''' getPista and evalua hand that array back to the base class before asking it for a solution.
''' </summary>
Public Class FenlaZo_Sudoku : Inherits Sudoku
#Region "Variables"
  Private _esGenerado As Boolean = False
  Private _problema As Problema
  Private _filas As New ArrayList
  Private _columnas As New ArrayList
  Private _regiones As Array
#End Region
#Region "Nuevas Propiedades"
  Public ReadOnly Property EsGenerado() As Boolean
    Get
      Return _esGenerado
    End Get
  End Property
  Public ReadOnly Property Problema() As Problema
    Get
      Return (_problema)
    End Get
  End Property
  ''' <summary>
  ''' A clue counts as a written cell, so any grid that holds clues reports False here.
  ''' </summary>
  Public ReadOnly Property EstaVacio() As Boolean
    Get
      Dim fila, columna As Integer
      For fila = 0 To Me.numeroFilas - 1
        For columna = 0 To Me.numeroColumnas - 1
          If Me(fila, columna).EstaEscrita Then Return (False)
        Next columna
      Next fila
      Return (True)
    End Get
  End Property

  Public ReadOnly Property EstaSolucionado() As Boolean
    Get
      If Not EstaLleno Then Return False
      Return validaSolucion(toInt32Array())
    End Get
  End Property
  ''' <summary>
  ''' For each row, column and block, counts how often each value occurs, in an array indexed by
  ''' value. It then requires every value from 1 to the line length to occur exactly once, while
  ''' slot 0 gathers empty cells and is not checked. In a 9x9 grid, a row holding 1 to 9 passes,
  ''' while a row with two 5s leaves a count of 2 and a count of 0, and fails.
  ''' </summary>
  Private Function validaSolucion(ByVal sol As Integer()()) As Boolean
    Dim i, j, fila, columna As Integer
    Dim checkFilas, checkColumnas, checkRegion As Integer()
    For fila = 0 To Me.numeroFilas - 1
      ReDim checkFilas(Me.numeroFilas)
      For columna = 0 To Me.numeroColumnas - 1
        checkFilas(sol(fila)(columna)) = checkFilas(sol(fila)(columna)) + 1
      Next
      For columna = 1 To Me.numeroColumnas
        If Not checkFilas(columna) = 1 Then Return (False)
      Next
    Next
    For columna = 0 To Me.numeroColumnas - 1
      ReDim checkColumnas(Me.numeroColumnas)
      For fila = 0 To Me.numeroFilas - 1
        checkColumnas(sol(fila)(columna)) = checkColumnas(sol(fila)(columna)) + 1
      Next
      For fila = 1 To Me.numeroFilas
        If Not checkColumnas(fila) = 1 Then Return (False)
      Next
    Next
    For j = 0 To Me.numeroColumnasRegion - 1
      For i = 0 To Me.numeroFilasRegion - 1
        ReDim checkRegion(Me.numeroCasillasRegion)
        For fila = 0 To Me.numeroFilasRegion - 1
          For columna = 0 To Me.numeroColumnasRegion - 1
            Dim c, f As Integer
            ' This is cell (fila, columna) of the block at (j, i). With 3x3 blocks, j=1, i=2,
            ' fila=0 and columna=1 reach grid cell (3, 7).
            f = j * Me.numeroFilasRegion + fila
            c = i * Me.numeroColumnasRegion + columna
            checkRegion(sol(f)(c)) = checkRegion(sol(f)(c)) + 1
          Next
        Next
        For fila = 1 To Me.numeroCasillasRegion
          If Not checkRegion(fila) = 1 Then Return (False)
        Next
      Next
    Next
    Return (True)
  End Function

  Public ReadOnly Property EstaLleno() As Boolean
    Get
      Dim fila, columna As Integer
      For fila = 0 To Me.numeroFilas - 1
        For columna = 0 To Me.numeroColumnas - 1
          If Not Me(fila, columna).EstaEscrita Then Return (False)
        Next columna
      Next fila
      Return (True)
    End Get
  End Property
#End Region
#Region "Propiedades públicas"
  Default Public ReadOnly Property Casilla(ByVal fila As Integer, ByVal columna As Integer) As FenlaZo_Casilla
    Get
      Return CType(_filas(fila), FenlaZo_FilaCasillas).getCasilla(columna)
    End Get
  End Property
  Public ReadOnly Property CasillaRegion(ByVal filaRegion As Integer, ByVal columnaRegion As Integer, ByVal filaCasilla As Integer, ByVal columnaCasilla As Integer) As FenlaZo_Casilla
    Get
      ' _regiones is indexed by block row, then block column, as the constructor fills it. The
      ' last two arguments are positions inside that block.
      Dim region As FenlaZo_Region = CType(_regiones.GetValue(filaRegion, columnaRegion), FenlaZo_Region)
      Return region.getFilaCasillas(filaCasilla).getCasilla(columnaCasilla)
    End Get
  End Property
#End Region
#Region "Constructores"
  ''' <summary>
  ''' MyBase.New runs first because each cell's maximum value is read from numeroCasillasRegion.
  ''' Every cell is created once, and the same objects are then placed in the blocks, the rows and
  ''' the columns.
  ''' </summary>
  Sub New(ByVal numFil As Integer, ByVal numCol As Integer, ByVal numFilReg As Integer, ByVal numColReg As Integer)
    MyBase.New(numFil, numCol, numFilReg, numColReg)

    Dim nuevaColumnaCasillas As FenlaZo_ColumnaCasillas
    Dim nuevaFilaCasillas As FenlaZo_FilaCasillas
    Dim nuevoArrayCasillas As Array

    Dim arrayCasillas As Array
    'Creamos un array con todas las casillas
    arrayCasillas = Array.CreateInstance(GetType(FenlaZo_Casilla), numFil, numCol)
    Dim i, j, k, l, fila, columna As Integer
    For j = 0 To numFil - 1
      For i = 0 To numCol - 1
        arrayCasillas.SetValue(New FenlaZo_Casilla(Me.numeroCasillasRegion), j, i)
      Next i
    Next j
    _regiones = Array.CreateInstance(GetType(FenlaZo_Region), numColReg, numFilReg)
    For j = 0 To numColReg - 1
      For i = 0 To numFilReg - 1
        nuevoArrayCasillas = Array.CreateInstance(GetType(FenlaZo_Casilla), numFilReg, numColReg)
        For k = 0 To numFilReg - 1
          For l = 0 To numColReg - 1
            ' Cell (k, l) of block (j, i) maps to a grid cell. With 3x3 blocks, block (1, 2)
            ' starts at grid cell (3, 6), and k and l step through it from there.
            fila = j * numFilReg + k
            columna = i * numColReg + l
            nuevoArrayCasillas.SetValue(arrayCasillas.GetValue(fila, columna), k, l)
          Next l
        Next k
        Me._regiones.SetValue(New FenlaZo_Region(nuevoArrayCasillas), j, i)
      Next i
    Next j
    For i = 0 To numFil - 1
      nuevaFilaCasillas = New FenlaZo_FilaCasillas
      For j = 0 To numCol - 1
        nuevaFilaCasillas.anadeCasilla(arrayCasillas.GetValue(i, j))
      Next j
      _filas.Add(nuevaFilaCasillas)
    Next i
    For i = 0 To numCol - 1
      nuevaColumnaCasillas = New FenlaZo_ColumnaCasillas
      For j = 0 To numFil - 1
        nuevaColumnaCasillas.anadeCasilla(arrayCasillas.GetValue(j, i))
      Next j
      Me._columnas.Add(nuevaColumnaCasillas)
    Next i
  End Sub

#End Region
#Region "Métodos privados"
  Private Sub rellenaValores(ByVal valores As Integer()())
    rellenaValores(valores, False)
  End Sub

  ''' <summary>
  ''' Writes every value through Valor's range check, so an out-of-range value throws after earlier
  ''' cells have already changed. With sonPistas, nonzero cells are marked as clues, and no existing
  ''' clue mark is cleared.
  ''' </summary>
  Private Sub rellenaValores(ByVal valores As Integer()(), ByVal sonPistas As Boolean)
    Dim fila, columna As Integer
    Dim casillaActual As FenlaZo_Casilla
    For fila = 0 To numeroFilas - 1
      For columna = 0 To numeroColumnas - 1
        casillaActual = Casilla(fila, columna)
        casillaActual.Valor = valores(fila)(columna)
        If sonPistas And Not (casillaActual.Valor = 0) Then casillaActual.EsPista = True
      Next
    Next
  End Sub
#End Region
#Region "Métodos Públicos"
  ''' <summary>
  ''' Refused unless the puzzle was generated. Reads the cell numbered indice, in row-major order,
  ''' from the base class's first solution. It writes that value into the array returned by
  ''' _problema.getProblema, not into the grid cells.
  ''' </summary>
  Public Function getPista(ByVal indice As Integer) As Integer
    If Not _esGenerado Then Throw New Exception("Imposible añadir pistas si usted establece el problema.")
    Me.setProblema(Me.getProblema())
    Dim fila, columna, valorPista As Integer
    Dim solucionSudoku As Solucion
    solucionSudoku = Me.getSolucion()
    ' For example, indice 40 on a 9-column grid gives row 4 and column 4.
    fila = Math.Floor(indice / numeroColumnas)
    columna = indice Mod numeroColumnas
    valorPista = solucionSudoku.getSolucion(0)(fila)(columna)
    Me._problema.getProblema()(fila)(columna) = valorPista
    Return valorPista
  End Function

  ''' <summary>
  ''' Sets the clue count on the base class before generating, then writes the problem's nonzero
  ''' values as clues. Always returns True.
  ''' </summary>
  Public Function generaPuzzle(ByVal numeroPistas As Integer) As Boolean
    Me.setNumeroPistas(numeroPistas)
    Me._problema = Me.generaProblema()
    Me._esGenerado = True
    rellenaValores(Me._problema.getProblema, True)
    Return (True)
  End Function

  ''' <summary>
  ''' Throws unless the problem has exactly one solution. Compares each nonzero cell with that
  ''' solution and records each block holding a mismatch once. Empty cells never count as errors.
  ''' </summary>
  Public Function evalua() As FenlaZo_Evaluacion
    Me.setProblema(Me.getProblema)
    If Me.getSolucion.getNumeroSoluciones <> 1 Then Throw New Exception("Imposible evaluar - el sudoku no tiene una sola solución.")
    Dim fila, columna, fila_region, columna_region, numeroRegion As Integer
    Dim valores As Integer()()
    Dim valoresSolucion As Integer()()
    Dim regionesConError As New ArrayList
    valores = toInt32Array()
    valoresSolucion = Me.getSolucion.getSolucion(0)
    For fila = 0 To numeroFilas - 1
      For columna = 0 To numeroColumnas - 1
        If Not valores(fila)(columna) = 0 Then
          If Not valores(fila)(columna) = valoresSolucion(fila)(columna) Then
            fila_region = Math.Floor(fila / numeroFilasRegion)
            columna_region = Math.Floor(columna / numeroColumnasRegion)
            ' With 3x3 blocks, cell (4, 7) falls in block row 1 and block column 2, giving number
            ' 1*3+2 = 5.
            numeroRegion = fila_region * numeroFilasRegion + columna_region
            If Not regionesConError.Contains(numeroRegion) Then regionesConError.Add(numeroRegion)
          End If
        End If
      Next
    Next
    Return (New FenlaZo_Evaluacion(regionesConError))
  End Function

  ''' <summary>
  ''' A generated puzzle is rewritten from its problem array, which puts 0 back in every non-clue
  ''' cell. Otherwise only the cells not marked as clues are cleared.
  ''' </summary>
  Public Sub vacia()
    If Me._esGenerado Then
      rellenaValores(Me.getProblema, True)
    Else
      Dim fila, columna As Integer
      For fila = 0 To numeroFilas - 1
        For columna = 0 To numeroColumnas - 1
          If Not Casilla(fila, columna).EsPista Then Casilla(fila, columna).borrarValor()
        Next columna
      Next fila
    End If
  End Sub

  ''' <summary>
  ''' A generated puzzle returns its stored problem. Otherwise clue values go into the array and 0
  ''' goes elsewhere. If no cell is a clue at all, the current grid values are returned instead, so
  ''' they serve as the problem.
  ''' </summary>
  Public Function getProblema() As Integer()()
    Dim problemaActual As Integer()()
    If Me._esGenerado Then
      Return Me._problema.getProblema
    Else
      Dim todoCero As Boolean
      ReDim problemaActual(Me.numeroFilas - 1)
      todoCero = True
      Dim filas(), fila, columna As Integer
      For fila = 0 To Me.numeroFilas - 1
        ReDim filas(Me.numeroColumnas - 1)
        problemaActual(fila) = filas
        For columna = 0 To Me.numeroColumnas - 1
          If Me.Casilla(fila, columna).EsPista Then
            problemaActual(fila)(columna) = Me.Casilla(fila, columna).Valor
            If todoCero Then todoCero = False
          Else
            problemaActual(fila)(columna) = 0
          End If
        Next columna
      Next fila
      If todoCero Then
        Return Me.toInt32Array
      Else
        Return (problemaActual)
      End If
    End If
  End Function

  Public Function toInt32Array() As Integer()()
    Dim resultado As Integer()()
    ReDim resultado(Me.numeroFilas - 1)
    Dim filas(), i, j As Integer
    For i = 0 To Me.numeroFilas - 1
      ReDim filas(Me.numeroColumnas - 1)
      resultado(i) = filas
      For j = 0 To Me.numeroColumnas - 1
        resultado(i)(j) = Casilla(i, j).Valor
      Next j
    Next i
    Return (resultado)
  End Function

  ''' <summary>
  ''' Appends getCaracterSudoku's result for each cell in row-major order, with no separators.
  ''' </summary>
  Public Overrides Function ToString() As String
    Dim resultado As String = ""
    Dim fila, columna As Integer
    For fila = 0 To Me.numeroFilas - 1
      For columna = 0 To Me.numeroColumnas - 1
        resultado &= FenlaZo_Util.getCaracterSudoku(Me(fila, columna).Valor)
      Next columna
    Next fila
    Return (resultado)
  End Function

#End Region
End Class
