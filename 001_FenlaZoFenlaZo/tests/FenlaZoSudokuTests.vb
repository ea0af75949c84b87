Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports iTextSharp.text.pdf

Public Class FenlaZoSudokuTests
  ' A 9x9 puzzle with one solution, row by row; 0 is an empty cell.
  Friend Const Problema9 As String = "530070000600195000098000060800060003400803001700020006060000280000419005000080079"
  Friend Const Solucion9 As String = "534678912672195348198342567859761423426853791713924856961537284287419635345286179"

  ''' <summary>Writes the digits of valores into the cells; with sonPistas they become clues.</summary>
  Friend Shared Function carga(ByVal valores As String, ByVal sonPistas As Boolean) As FenlaZo_Sudoku
    Dim sudoku As New FenlaZo_Sudoku(9, 9, 3, 3)
    For i As Integer = 0 To 80
      ' Index i walks the string row by row: i \ 9 is the row and i Mod 9 the column, so i = 40
      ' fills cell (4, 4).
      sudoku(i \ 9, i Mod 9).Valor = Integer.Parse(valores(i))
      ' And evaluates both sides, and a "0" is never a clue, so empty cells stay open even when
      ' sonPistas is True.
      sudoku(i \ 9, i Mod 9).EsPista = sonPistas And valores(i) <> "0"c
    Next
    Return sudoku
  End Function

  <Fact>
  Public Sub Evalua_las_regiones_con_errores()
    Dim sudoku As FenlaZo_Sudoku = carga(Problema9, True)
    ' Solucion9 also has 4 at (0, 2), so the grid still has no errors, and a second call to evalua
    ' gives the same answer.
    sudoku(0, 2).Valor = 4
    Assert.Equal(0, sudoku.evalua().NumeroRegionesConError)
    Assert.Equal("¡Por ahora bien!", sudoku.evalua().Mensaje)

    ' (4, 7) should be 9: a wrong entry marks region 5, once for two mistakes.
    sudoku(4, 7).Valor = 2
    ' Solucion9 has 4 at (3, 6), so this is a second mistake. Both mistakes lie in rows 3 to 5 and
    ' columns 6 to 8, the block numbered 1 * 3 + 2 = 5 when blocks are counted row by row from 0.
    sudoku(3, 6).Valor = 1
    Dim evaluacion As FenlaZo_Evaluacion = sudoku.evalua()
    Assert.Equal(1, evaluacion.NumeroRegionesConError)
    ' Indexing the evaluation gives the regions with errors; position 0 is the only one here.
    Assert.Equal(5, evaluacion(0))
    Assert.Equal("Algo falla en las regiones coloreadas.", evaluacion.Mensaje)

    Dim abierto As New FenlaZo_Sudoku(4, 4, 2, 2)
    abierto(0, 0).Valor = 1
    ' This grid has one written digit and no clue at all; here evalua throws instead of returning
    ' an evaluation.
    Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() abierto.evalua())
    Assert.StartsWith("Imposible evaluar", ex.Message)
  End Sub

  <Fact>
  Public Sub Sabe_si_la_rejilla_esta_solucionada()
    ' Loaded with sonPistas False the grid has no clues, and a full correct grid still counts as
    ' solved.
    Assert.True(carga(Solucion9, False).EstaSolucionado)
    Assert.False(carga(Problema9, False).EstaSolucionado)
    ' Two cells swapped inside a row keep the rows right but break the columns.
    Assert.False(carga("354678912" & Solucion9.Substring(9), False).EstaSolucionado)

    ' Rows and columns right, regions wrong.
    Dim latino As New FenlaZo_Sudoku(4, 4, 2, 2)
    For i As Integer = 0 To 15
      ' (row + column) Mod 4 + 1 makes row 0 read 1 2 3 4 and row 1 read 2 3 4 1, so every row and
      ' column holds each value once. The top-left 2x2 region, though, holds 1, 2, 2, 3.
      latino(i \ 4, i Mod 4).Valor = (i \ 4 + i Mod 4) Mod 4 + 1
    Next
    Assert.False(latino.EstaSolucionado)
  End Sub

  <Fact>
  Public Sub La_casilla_solo_admite_valores_de_su_rango()
    ' With 9 the cell takes 0 to 9: 9 is written, while 10 and -1 throw.
    Dim casilla As New FenlaZo_Casilla(9)
    casilla.Valor = 9
    Assert.True(casilla.EstaEscrita)
    Assert.Equal("El valor no está permitido.", Assert.ThrowsAny(Of Exception)(Sub() casilla.Valor = 10).Message)
    Assert.ThrowsAny(Of Exception)(Sub() casilla.Valor = -1)
    ' A rejected assignment leaves the earlier value in place.
    Assert.Equal(9, casilla.Valor)
    casilla.borrarValor()
    Assert.False(casilla.EstaEscrita)
  End Sub

  <Fact>
  Public Sub Escribe_la_rejilla_como_texto()
    Dim sudoku As New FenlaZo_Sudoku(16, 16, 4, 4)
    sudoku(0, 0).Valor = 1
    sudoku(0, 1).Valor = 10
    sudoku(15, 15).Valor = 16
    ' 256 cells give "1", "A", 253 zeros and "G", row by row, with the same characters as
    ' getCaracterSudoku.
    Assert.Equal("1A" & New String("0"c, 253) & "G", sudoku.ToString())
  End Sub

  <Fact>
  Public Sub Lee_el_texto_de_un_solucionador()
    Dim solucion As New FenlaZo_Solucion("A#B#2, rating X, time 15 ms")
    Assert.Equal(2, solucion.NumeroSolucionesDisponibles)
    Assert.Equal("A", solucion(0))
    Assert.Equal("B", solucion(1))
    ' The text before the first comma is split on "#": the pieces before the last are the
    ' solutions, and the last piece is the real count, kept as text.
    Assert.Equal("2", solucion.NumeroSolucionesReal)
    Assert.Equal("X", solucion.Calificacion)
    Assert.Equal(15, solucion.Tiempo)

    Dim ninguna As New FenlaZo_Solucion("0 soluciones, sin calificación   , time 7 ms")
    Assert.Equal(0, ninguna.NumeroSolucionesDisponibles)
    ' Without a "#" nothing is available and the whole first field is the real count; the second
    ' field keeps its trailing spaces when it has no "rating " prefix.
    Assert.Equal("0 soluciones", ninguna.NumeroSolucionesReal)
    Assert.Equal("sin calificación   ", ninguna.Calificacion)
    Assert.Equal(7, ninguna.Tiempo)
  End Sub

  <Fact>
  Public Sub Crea_el_pdf_con_las_pistas_en_la_carpeta_temporal()
    Dim creador As New CreadorPDF()
    Dim ruta As String = creador.creaPdfSudoku(carga(Problema9, True))
    ' The name joins the program file, the process id and 1, the number of this creator's first
    ' PDF.
    Dim esperado As String = "FenlaZoFenlaZo.exe-" & Process.GetCurrentProcess().Id & "-1.pdf"
    Assert.Equal(Path.Combine(Path.GetTempPath(), esperado), ruta)

    ' The clues are written region by region: the first region holds 5 3 6 9 8.
    Dim contenido As String = Encoding.ASCII.GetString(New PdfReader(ruta).GetPageContent(1))
    ' Only text operators that draw one digit, as "(5) Tj", are kept, in the order they are drawn
    ' in the page content.
    Dim numeros As String = String.Join("", Regex.Matches(contenido, "\((\d)\)\s*Tj").Cast(Of Match)().Select(Function(m) m.Groups(1).Value))
    ' Problema9 has 30 non-zero digits, so exactly 30 clues must be drawn.
    Assert.Equal(Problema9.Count(Function(c) c <> "0"c), numeros.Length)
    ' The top-left region of Problema9 reads 5 3 0 / 6 0 0 / 0 9 8, which gives 5 3 6 9 8.
    Assert.StartsWith("53698", numeros)
    File.Delete(ruta)
  End Sub
End Class
