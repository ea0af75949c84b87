Imports System.Collections.Generic
Imports System.Reflection

' The window's tests share one display; they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the main window as a user would, on paths that show no message box.
''' </summary>
Public Class Form1Tests
  Private Shared Function cajas(ByVal form As Form1) As List(Of FenlaZo_TextBox)
    ' The tests index the boxes as row * size + column (c(20) is cell (2, 2)), so they rely on the
    ' boxes being added to the form row by row.
    Return form.Controls.OfType(Of FenlaZo_TextBox)().ToList()
  End Function

  Private Shared Function campo(ByVal nombre As String, Optional ByVal form As Form1 = Nothing) As Object
    ' Static fields such as ColorPista are read with form left as Nothing; instance fields such as
    ' sudoku need the window.
    Return GetType(Form1).GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance).GetValue(form)
  End Function

  ''' <summary>
  ''' One key on a box: what the box lets through reaches its text at the caret, as in the window.
  ''' </summary>
  Private Shared Sub pulsa(ByVal caja As FenlaZo_TextBox, ByVal tecla As Char)
    Dim e As New KeyPressEventArgs(tecla)
    ' OnKeyPress is protected, so it is called through reflection; the box's own filter says no by
    ' setting Handled.
    GetType(FenlaZo_TextBox).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(caja, New Object() {e})
    Dim cursor As Integer = caja.SelectionStart
    ' The selection is always dropped first, as a real edit would drop it.
    Dim texto As String = caja.Text.Remove(cursor, caja.SelectionLength)
    If tecla <> Chr(8) Then
      texto = texto.Insert(cursor, tecla) : cursor += 1
    ElseIf caja.SelectionLength = 0 AndAlso cursor > 0 Then
      cursor -= 1 : texto = texto.Remove(cursor, 1)
    End If
    ' A rejected key or text longer than MaxLength leaves the box unchanged. For example, "3"
    ' after "7" in a one-digit box would make "73".
    If e.Handled OrElse texto.Length > caja.MaxLength Then Return
    caja.Text = texto
    caja.SelectionStart = cursor
  End Sub

  ''' <summary>The labels and the slider show the clue range of that size.</summary>
  Private Shared Sub muestraRango(ByVal form As Form1, ByVal dimension As Integer)
    ' Index 0 of the range is the fewest clues for that size and index 1 the most.
    Dim rango As Integer() = Sudoku.getRangoPistasPorDimension(dimension)
    Assert.Equal(rango(0) & " pistas", form.Label2.Text)
    Assert.Equal(rango(1) & " pistas", form.Label9.Text)
    Assert.Equal(rango(0), form.TrackBar1.Minimum)
    Assert.Equal(rango(1), form.TrackBar1.Maximum)
    Assert.InRange(form.TrackBar1.Value, rango(0), rango(1))
  End Sub

  Private Shared Function abre() As Form1
    Dim form As New Form1()
    ' Show raises the window's Load, and DoEvents lets queued messages run before the controls are
    ' read.
    form.Show()
    Application.DoEvents()
    Return form
  End Function

  <Fact>
  Public Sub Arranca_con_una_rejilla_de_9x9_vacia()
    Using form As Form1 = abre()
      Assert.Equal("FenlaZo v1.0", form.Text)
      Assert.Equal("Sudoku de 9x9 y regiones de 3x3", form.ComboBox1.Text)
      muestraRango(form, Sudoku.NUEVE_X_NUEVE)
      Dim c As List(Of FenlaZo_TextBox) = cajas(form)
      Assert.Equal(81, c.Count)
      Assert.All(c, Sub(caja) Assert.Equal("", caja.Text))
      ' (0,0) and (2,2) share a region; (0,3) and (3,0) are in its neighbours.
      Assert.Equal(c(0).BackColor, c(20).BackColor)
      Assert.NotEqual(c(0).BackColor, c(3).BackColor)
      Assert.NotEqual(c(0).BackColor, c(27).BackColor)
    End Using
  End Sub

  <Fact>
  Public Sub El_tamano_elegido_pone_su_rango_de_pistas()
    Using form As Form1 = abre()
      ' Index 5 of the size list is the 12x12 grid.
      form.ComboBox1.SelectedIndex = 5
      muestraRango(form, Sudoku.DOCE_X_DOCE)
    End Using
  End Sub

  <Fact>
  Public Sub Nuevo_sudoku_con_las_pistas_pedidas_y_una_sola_solucion()
    Using form As Form1 = abre()
      form.TrackBar1.Value = 30
      form.Button1.PerformClick()
      Assert.Matches("^Sudoku de 9x9 y regiones de 3x3 creado en \d+ ms\.; número de cambios: \d+$", form.StatusBar1.Text)
      Dim pistas As List(Of FenlaZo_TextBox) = cajas(form).Where(Function(caja) caja.Text <> "").ToList()
      Assert.Equal(30, pistas.Count)
      Assert.All(pistas, Sub(caja) Assert.False(caja.EsEditable))
      Assert.All(pistas, Sub(caja) Assert.Equal(campo("ColorPista"), caja.ForeColor))

      Dim sudoku As FenlaZo_Sudoku = campo("sudoku", form)
      ' Setting the grid's own problem again before asking getSolucion checks that the generated
      ' puzzle has exactly one solution.
      sudoku.setProblema(sudoku.getProblema())
      Assert.Equal(1, sudoku.getSolucion().getNumeroSoluciones())
      Dim primero As String = sudoku.ToString()
      form.Button1.PerformClick()
      ' A second click must build a different puzzle.
      Assert.NotEqual(primero, campo("sudoku", form).ToString())
    End Using
  End Sub

  <Fact>
  Public Sub Nuevo_sudoku_vacio_del_tamano_elegido()
    Using form As Form1 = abre()
      form.ComboBox1.SelectedIndex = 0
      ' With the box ticked the new empty boxes all carry the clue colour.
      form.CheckBox1.Checked = True
      Dim antes As List(Of FenlaZo_TextBox) = cajas(form)
      form.Button2.PerformClick()
      ' Button2 disposes of every old box and builds 16 new ones for the 4x4 grid.
      Assert.All(antes, Sub(caja) Assert.True(caja.IsDisposed))
      Dim c As List(Of FenlaZo_TextBox) = cajas(form)
      Assert.Equal(16, c.Count)
      Assert.All(c, Sub(caja) Assert.Equal("", caja.Text))
      Assert.All(c, Sub(caja) Assert.Equal(campo("ColorPista"), caja.ForeColor))
    End Using
  End Sub

  <Fact>
  Public Sub Las_casillas_solo_admiten_cifras_de_su_rango()
    Dim casilla As New FenlaZo_Casilla(9)
    ' The second argument matches how many digits the box takes: 1 here, 2 below, as the keys
    ' show.
    Dim caja As New FenlaZo_TextBox(64, 1, casilla)
    pulsa(caja, "7"c)
    pulsa(caja, "3"c)
    ' "3" would make "73", too long, and "x" is no digit, so both are refused.
    pulsa(caja, "x"c)
    Assert.Equal(7, casilla.Valor)
    Assert.Equal("7", caja.Text)
    ' An empty box leaves the cell at 0.
    pulsa(caja, Chr(8))
    Assert.Equal(0, casilla.Valor)
    ' The box holds one digit, so the cell takes no second one.
    pulsa(caja, "0"c)
    pulsa(caja, "5"c)
    Assert.Equal("0", caja.Text)
    Assert.Equal(0, casilla.Valor)
    ' A box that is not editable refuses every key, so the cell keeps 0.
    caja.EsEditable = False
    pulsa(caja, "5"c)
    Assert.Equal(0, casilla.Valor)

    Dim grande As New FenlaZo_Casilla(16)
    Dim cajaGrande As New FenlaZo_TextBox(36, 2, grande)
    pulsa(cajaGrande, "1"c)
    ' "16" is within the range of a 16-value cell.
    pulsa(cajaGrande, "6"c)
    Assert.Equal(16, grande.Valor)
    pulsa(cajaGrande, Chr(8))
    ' "17" is over 16, so the key is refused and the cell keeps 1.
    pulsa(cajaGrande, "7"c)
    Assert.Equal(1, grande.Valor)
    ' A digit takes the place of the selection or goes in at the caret; Backspace takes the digit
    ' before the caret.
    cajaGrande.SelectAll()
    pulsa(cajaGrande, "2"c)
    Assert.Equal(2, grande.Valor)
    cajaGrande.SelectionStart = 0
    ' With the caret at 0 the digit goes in front, "1" and "2" making "12".
    pulsa(cajaGrande, "1"c)
    Assert.Equal("12", cajaGrande.Text)
    Assert.Equal(12, grande.Valor)
    cajaGrande.SelectionStart = 1
    pulsa(cajaGrande, Chr(8))
    Assert.Equal("2", cajaGrande.Text)
    Assert.Equal(2, grande.Valor)
  End Sub

  <Fact>
  Public Sub Lo_escrito_poniendo_pistas_queda_fijo_como_pista()
    Using form As Form1 = abre()
      Dim c As List(Of FenlaZo_TextBox) = cajas(form)
      form.CheckBox1.Checked = True
      pulsa(c(0), "5"c)
      ' What was typed while the box was ticked stays a fixed clue after it is cleared; later
      ' typing is normal.
      form.CheckBox1.Checked = False
      pulsa(c(1), "3"c)
      Assert.False(c(0).EsEditable)
      Assert.Equal(campo("ColorPista"), c(0).ForeColor)
      Assert.True(c(1).EsEditable)
      Assert.Equal(campo("ColorNormal"), c(1).ForeColor)
    End Using
  End Sub

  <Fact>
  Public Sub Resuelve_el_sudoku_escrito()
    Using form As Form1 = abre()
      Dim c As List(Of FenlaZo_TextBox) = cajas(form)
      For i As Integer = 0 To 80
        ' The clues of Problema9 are typed in normal mode, so the boxes stay editable.
        If FenlaZoSudokuTests.Problema9(i) <> "0"c Then pulsa(c(i), FenlaZoSudokuTests.Problema9(i))
      Next
      ' The solve button fills every box with the one solution and shows its count, rating and
      ' time.
      form.Button3.PerformClick()
      Assert.Equal(FenlaZoSudokuTests.Solucion9, String.Concat(c.Select(Function(caja) caja.Text)))
      Assert.Equal("1", form.Label4.Text)
      Assert.Matches("^\d+ - \w+$", form.Label6.Text)
      Assert.Matches("^\d+$", form.Label8.Text)
      Assert.StartsWith("1 solucion(es) encontrada(s) en ", form.StatusBar1.Text)
    End Using
  End Sub

  <Fact>
  Public Sub El_combo_de_soluciones_muestra_la_elegida()
    Using form As Form1 = abre()
      form.ComboBox1.SelectedIndex = 0
      form.Button2.PerformClick()
      pulsa(cajas(form)(0), "1"c)
      Dim sudoku As FenlaZo_Sudoku = campo("sudoku", form)
      sudoku.setProblema(sudoku.getProblema())
      ' Choosing item 2 in the list must show solution 2 in the boxes; a 4x4 grid with one digit
      ' has several solutions.
      form.ComboBox2.DataSource = New ArrayList(New Integer() {1, 2, 3})
      form.ComboBox2.SelectedIndex = 2
      Dim esperada As Integer()() = sudoku.getSolucion().getSolucion(2)
      ' Solution 2 must differ from solution 0, so the check cannot pass on the first solution
      ' alone.
      Assert.NotEqual(esperada, sudoku.getSolucion().getSolucion(0))
      Assert.Equal(String.Concat(esperada.SelectMany(Function(fila) fila)), String.Concat(cajas(form).Select(Function(caja) caja.Text)))
    End Using
  End Sub

  <Fact>
  Public Sub Anade_una_pista_correcta_y_fija()
    Using form As Form1 = abre()
      form.Button1.PerformClick()
      Dim sudoku As FenlaZo_Sudoku = campo("sudoku", form)
      Dim antes As String = sudoku.ToString()
      form.Button6.PerformClick()
      Dim c As List(Of FenlaZo_TextBox) = cajas(form)
      ' Button1 was clicked with the slider untouched, so the grid had Minimum clues, and Button6
      ' must add exactly one fixed clue.
      Assert.Equal(form.TrackBar1.Minimum + 1, c.Where(Function(caja) Not caja.EsEditable).Count())
      ' The first character that changed in the grid text marks the new clue; on a 9x9 grid each
      ' cell is one character.
      Dim nueva As Integer = Enumerable.Range(0, 81).First(Function(i) antes(i) <> sudoku.ToString()(i))
      Assert.Equal(sudoku.getSolucion().getSolucion(0)(nueva \ 9)(nueva Mod 9).ToString(), c(nueva).Text)
      Assert.Equal(campo("ColorPista"), c(nueva).ForeColor)

      Dim escrito As New FenlaZo_Sudoku(4, 4, 2, 2)
      ' An empty grid gives no clue and throws instead.
      Assert.StartsWith("Imposible añadir pistas", Assert.ThrowsAny(Of Exception)(Function() escrito.getPista(0)).Message)
    End Using
  End Sub

  <Fact>
  Public Sub Volver_a_empezar_deja_solo_las_pistas()
    Using form As Form1 = abre()
      form.Button1.PerformClick()
      Dim c As List(Of FenlaZo_TextBox) = cajas(form)
      ' The comma after each box keeps empty boxes in the string, so positions cannot shift.
      Dim pistas As String = String.Concat(c.Select(Function(caja) caja.Text & ","))
      Dim libre As FenlaZo_TextBox = c.First(Function(caja) caja.Text = "")
      pulsa(libre, "5"c)
      Assert.Equal(5, libre.Casilla.Valor)
      ' Button5 clears the written 5 and keeps every clue as it was.
      form.Button5.PerformClick()
      Assert.Equal(pistas, String.Concat(c.Select(Function(caja) caja.Text & ",")))
    End Using
  End Sub
End Class
