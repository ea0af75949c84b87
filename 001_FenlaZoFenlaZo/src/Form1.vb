Imports FenlaZo_Java

''' <summary>
''' Form1 es el formulario principal de la aplicación.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        inicializaComponentesDos()
    End Sub

#Region "Declaraciones"
    ''' <summary>
    ''' This is the gap in pixels between the form's top-left corner and the grid.
    ''' </summary>
    Private Shared LadoMargenEnPixels As Integer = 30
    ''' <summary>Dimensiones (número de filas por número de columnas) permitidas para los sudokus disponibles en el combo.</summary>
    ''' <remarks>En cada fila: [ número de filas, número de columnas, filas por región, columnas por región ]</remarks>
    Private Shared dimensiones As Integer()() = {New Integer() {4, 4, 2, 2}, New Integer() {6, 6, 3, 2}, _
    New Integer() {6, 6, 2, 3}, New Integer() {9, 9, 3, 3}, New Integer() {12, 12, 4, 3}, _
    New Integer() {12, 12, 3, 4}, New Integer() {16, 16, 4, 4}}

    Private sudoku As FenlaZo_Sudoku
    ''' <summary>Lista que contendrá las casillas del sudoku actual en pantalla.</summary>
    Private textboxes As New ArrayList()
    ''' <summary>Creador de documentos Pdf con sudokus.</summary>
    Private _creadorPdf As New CreadorPDF
    ''' <summary>Color del texto de las pistas.</summary>
    Private Shared ColorPista As Color = Color.Blue
    ''' <summary>Color del texto de los números que escribe el jugador.</summary>
    Private Shared ColorNormal As Color = Color.Black
    ''' <summary>Color de fondo de las regiones con algún error.</summary>
    Private Shared ColorError As Color = Color.LightCoral
#End Region
#Region "Colores y calificación"
    ''' <summary>Color de fondo de una región: alterna como un tablero de ajedrez, así que
    ''' dos regiones vecinas nunca comparten color.</summary>
    Private Function getColor(ByVal filaRegion As Integer, ByVal columnaRegion As Integer) As Color
        If (filaRegion + columnaRegion) Mod 2 = 0 Then Return Color.White
        Return Color.LightSteelBlue
    End Function
    ''' <summary>Califica la dificultad por los cambios que hizo el solucionador en cada casilla.</summary>
    Private Function getDescripcionCalificación(ByVal cambios As Long) As String
        Dim cambiosPorCasilla As Long = cambios \ sudoku.numeroCasillas
        If cambiosPorCasilla < 40 Then Return "Fácil"
        If cambiosPorCasilla < 100 Then Return "Normal"
        If cambiosPorCasilla < 1000 Then Return "Difícil"
        Return "Diabólico"
    End Function
#End Region
#Region "Métodos de inicialización"
    ''' <summary>
    ''' Inicialización de los componentes: cuadrícula de textbox, combo con los
    ''' tamaños de sudoku permitidos, etc.
    ''' </summary>
    Private Sub inicializaComponentesDos()
        ' aux(6) declares seven entries. Their order must match the rows of dimensiones, because
        ' the selected index is used to index that table.
        Dim aux(6) As String
        aux(0) = "Sudoku de 4x4 y regiones de 2x2"
        aux(1) = "Sudoku de 6x6 y regiones de 2x3"
        aux(2) = "Sudoku de 6x6 y regiones de 3x2"
        aux(3) = "Sudoku de 9x9 y regiones de 3x3"
        aux(4) = "Sudoku de 12x12 y regiones de 3x4"
        aux(5) = "Sudoku de 12x12 y regiones de 4x3"
        aux(6) = "Sudoku de 16x16 y regiones de 4x4"
        ComboBox1.DataSource = aux
        ComboBox1.SelectedIndex = 3
        ' anadeCasillas reads the sudoku's dimensions, so the sudoku has to exist before it runs.
        ' Index 3 is the 9x9 grid.
        sudoku = New FenlaZo_Sudoku(dimensiones(ComboBox1.SelectedIndex)(0), dimensiones(ComboBox1.SelectedIndex)(1), dimensiones(ComboBox1.SelectedIndex)(2), dimensiones(ComboBox1.SelectedIndex)(3))
        anadeCasillas()
    End Sub
#End Region
    ''' <summary>
    ''' Crea las casillas en el panel de juego.
    ''' </summary>
    Private Sub anadeCasillas()
        Const tamanoTotal As Integer = 576

        Dim casillaTemp As FenlaZo_Casilla
        Dim textboxTemp As FenlaZo_TextBox
        Dim fila, columna, alto, numCifrasAlto As Integer

        ' Cells are sized to fill a fixed 576-pixel square: 64 px for 9x9, 48 for 12x12 and 36 for
        ' 16x16. Every listed size divides 576 exactly.
        alto = tamanoTotal / sudoku.numeroFilas
        ' Grids of ten or more rows hold two-digit values.
        If (sudoku.numeroFilas < 10) Then numCifrasAlto = 1 Else numCifrasAlto = 2

        SuspendLayout()
        ' Primero quitamos de la lista, los objetos añadidos al form, y los liberamos.
        For Each textboxTemp In textboxes
            Me.Controls.Remove(textboxTemp)
            textboxTemp.Dispose()
        Next
        textboxes.Clear()

        ' Textboxes are added row by row. Every other method finds a cell's textbox with index =
        ' columna + numeroColumnas * fila, so this order must not change.
        For fila = 0 To sudoku.numeroFilas - 1
            For columna = 0 To sudoku.numeroColumnas - 1
                casillaTemp = sudoku(fila, columna)
                textboxTemp = New FenlaZo_TextBox(alto, numCifrasAlto, casillaTemp)
                If casillaTemp.EsPista() Then
                    textboxTemp.EsEditable = False
                    textboxTemp.ForeColor = ColorPista
                End If
                textboxTemp.Location = New Point(LadoMargenEnPixels + columna * alto, LadoMargenEnPixels + fila * alto)
                textboxes.Add(textboxTemp)
                Me.Controls.Add(textboxTemp)
            Next
        Next
        ' This must run after the loop, because coloreaCasillas indexes into the refilled list.
        coloreaCasillas()
        ResumeLayout()
        refrescaCasillas()
    End Sub
    ''' <summary>
    ''' Refresca el valor de las casillas cambiando el texto de cada
    ''' TextBox por el valor numérico de la casilla asociada.
    ''' </summary>
    ''' <remarks>A esta función se llamará después de cambiar
    ''' el valor de cualquier casilla.</remarks>
    Private Sub refrescaCasillas()
        Dim casilla As FenlaZo_TextBox
        For Each casilla In textboxes
            casilla.refresca()
        Next
    End Sub
    ''' <summary>Toma una solución, actualiza la casilla, la barra de estado, etc.</summary>
    ''' <param name="solucion">La solución a tratar.</param>
    Private Sub trataSolucion(ByVal solucion As Solucion)
        Dim i As Integer
        Dim s As ArrayList
        Dim textoSolucion As String

        textoSolucion = solucion.getNumeroSoluciones() & " solucion(es) encontrada(s) en " _
            & solucion.getTiempoSolucion() & " ms.; número de cambios: " _
            & solucion.getCambios()
        StatusBar1.Text = textoSolucion
        Label4.Text = solucion.getNumeroSoluciones()
        Label6.Text = solucion.getCambios() & " - " & getDescripcionCalificación(solucion.getCambios())
        Label8.Text = solucion.getTiempoSolucion()
        If (solucion.getNumeroSoluciones() = 0) Then
            ComboBox2.DataSource = Nothing
            MsgBox("Ninguna solución  - ¡mal problema!", MsgBoxStyle.Exclamation, "FenlaZo - Advertencia")
        Else
            s = New ArrayList()
            ' The combo lists solutions numbered from 1, so combo index i selects solution i.
            For i = 0 To solucion.getNumeroSoluciones() - 1
                s.Add(i + 1)
            Next
            ComboBox2.DataSource = s
            ' This also raises ComboBox2_SelectedIndexChanged, which applies the same solution a
            ' second time.
            ComboBox2.SelectedIndex = 0
            setValorCasillas(solucion.getSolucion(ComboBox2.SelectedIndex()))
            ' When there are several solutions, the first one is still shown.
            If solucion.getNumeroSoluciones() <> 1 Then
                MsgBox("Más de una solución  - ¡mal problema!", MsgBoxStyle.Exclamation, "FenlaZo - Advertencia")
            End If
        End If
    End Sub
    ''' <summary>
    ''' valores is indexed [fila][columna] and must cover the whole grid.
    ''' </summary>
    Private Sub setValorCasillas(ByVal valores()() As Integer)
        For i As Integer = 0 To sudoku.numeroFilas - 1
            For j As Integer = 0 To sudoku.numeroColumnas - 1
                sudoku(i, j).Valor = valores(i)(j)
            Next
        Next
    End Sub
    Private Sub limpiaPanelSoluciones()
        Label4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        ' Setting DataSource to Nothing raises ComboBox2_SelectedIndexChanged, which exits early
        ' when there is no source.
        ComboBox2.DataSource = Nothing
    End Sub
    ''' <summary>Genera un nuevo sudoku con pistas de las dimensiones elegidas en el combo.</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Comprobaciones previas:
            If (ComboBox1.SelectedIndex() > 5) Then
                ' Only index 6, the 16x16 grid, reaches this warning.
                If (MsgBox("Crear un sudoku de este tamaño puede tardar varios minutos." & Chr(13) & "¿Desea crearlo de todos modos?", MsgBoxStyle.YesNo, "FenlaZo - Advertencia") <> MsgBoxResult.Yes) Then
                    Exit Sub
                End If
            End If
            ' The new puzzle is built in a local and replaces the current one only if generaPuzzle
            ' succeeds, so a failure leaves the board untouched.
            Dim s As New FenlaZo_Sudoku(dimensiones(ComboBox1.SelectedIndex())(0), dimensiones(ComboBox1.SelectedIndex())(1), dimensiones(ComboBox1.SelectedIndex())(2), dimensiones(ComboBox1.SelectedIndex())(3))
            ' The slider value is the number of clues requested.
            If s.generaPuzzle(TrackBar1.Value()) Then
                Me.sudoku = s
                Dim p As Problema = sudoku.Problema
                StatusBar1.Text = ComboBox1.SelectedItem() & " creado en " & p.getTiempoGeneracion() & " ms.; número de cambios: " & p.getCambios()
                limpiaPanelSoluciones()
                anadeCasillas()
            Else
                Dim estado As String = "Ha fallado la creación de un puzzle válido."
                StatusBar1.Text = estado
                MsgBox(estado, MsgBoxStyle.Exclamation, "FenlaZo - Advertencia")
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, "FenlaZo - Excepción capturada")
        End Try
    End Sub
    ''' <summary>Toma el sudoku actual y lo sustituye por una solución. A partir de las pistas
    ''' si las hubiera, y si no de las casillas no vacías.</summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            coloreaCasillas()

            ' A puzzle typed in by the player takes its clues from the panel before it is solved.
            If (Not sudoku.EsGenerado) Then establecePistas()

            If sudoku.EstaSolucionado Then
                MsgBox("¡Sudoku bien resuelto!", MsgBoxStyle.Information, "FenlaZo - ¡Felicidades!")
            Else
                If (Not sudoku.EstaVacio) Then
                    sudoku.setProblema(sudoku.getProblema())
                    trataSolucion(sudoku.getSolucion())
                    refrescaCasillas()
                End If
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, "FenlaZo - Excepción capturada")
        End Try
    End Sub
    Private Sub establecePistas()
        Dim tempTextbox As FenlaZo_TextBox
        Dim contador, fila, columna As Integer
        ' Stays True only when no filled textbox already has the clue color.
        Dim noHayPistas As Boolean = True

        For Each aux As FenlaZo_TextBox In textboxes
            If Not aux.Text() = "" And aux.ForeColor().Equals(ColorPista) Then
                noHayPistas = False
                Exit For
            End If
        Next

        ' When there are no clue-colored entries, every filled textbox becomes a clue.
        If noHayPistas Then
            For Each aux As FenlaZo_TextBox In textboxes
                If Not aux.Text() = "" Then aux.ForeColor = ColorPista
            Next
        End If

        ' This locks the filled clue-colored textboxes, and the loop below reads that editability
        ' to set EsPista.
        fijarPistas()

        ' Se marcan como pistas las casillas cuyo texto no sea vacío.
        contador = 0
        For fila = 0 To sudoku.numeroFilas - 1
            For columna = 0 To sudoku.numeroColumnas - 1
                If (Not sudoku(fila, columna).EstaEscrita) Then
                    sudoku(fila, columna).EsPista = False
                Else
                    ' contador walks the list in the same row-major order as the grid.
                    tempTextbox = textboxes(contador)
                    If (tempTextbox.EsEditable()) Then
                        sudoku(fila, columna).EsPista = False
                    Else
                        sudoku(fila, columna).EsPista = True
                    End If
                End If
                contador += 1
            Next
        Next
        ' Unchecking raises CheckBox1_CheckedChanged, which for a non-generated puzzle resets
        ' empty textboxes to the normal color and locks the clues again.
        CheckBox1.Checked = False
    End Sub
    Private Sub coloreaTextboxesVacios(ByVal color As Color)
        For Each aux As FenlaZo_TextBox In textboxes
            If aux.Text().Equals("") Then aux.ForeColor = color
        Next
    End Sub
    ''' <summary>
    ''' Pone los números de una solución en su sitio;
    ''' Se llamará a esta función al cambiar de solución.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Clearing DataSource also raises this event, and the empty branch ignores it.
        If ComboBox2.DataSource Is Nothing Then
        Else
            Try
                If (sudoku.getSolucion.getNumeroSoluciones() <> 0) Then
                    setValorCasillas(sudoku.getSolucion().getSolucion(ComboBox2.SelectedIndex()))
                    refrescaCasillas()
                End If
            Catch exc As Exception
                MsgBox(exc.Message, MsgBoxStyle.Exclamation, "FenlaZo - Excepción capturada")
            End Try
        End If
    End Sub
    ''' <summary>Vacía las casillas del panel, dejándolo totalmente en blanco.</summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            sudoku = New FenlaZo_Sudoku(dimensiones(ComboBox1.SelectedIndex())(0), dimensiones(ComboBox1.SelectedIndex())(1), dimensiones(ComboBox1.SelectedIndex())(2), dimensiones(ComboBox1.SelectedIndex())(3))
            limpiaPanelSoluciones()
            anadeCasillas()
            ' In clue mode the whole empty board takes the clue color, matching what
            ' CheckBox1_CheckedChanged does.
            If CheckBox1.Checked() Then
                coloreaTextboxesVacios(ColorPista)
            Else
                coloreaTextboxesVacios(ColorNormal)
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, "FenlaZo - Excepción capturada")
        End Try
    End Sub

    ''' <summary>
    ''' Establece como no editables todos los textbox no vacíos con el color de las pistas.
    ''' </summary>
    Private Sub fijarPistas()
        ' A filled clue-colored textbox is locked and every other one is unlocked, so this also
        ' undoes earlier locks.
        For Each aux As FenlaZo_TextBox In textboxes
            If Not aux.Text() = "" And aux.ForeColor().Equals(ColorPista) Then
                aux.EsEditable = False
            Else
                aux.EsEditable = True
            End If
        Next
    End Sub
    ''' <summary>Comprueba si hay pistas en el panel de juego; no se fía del parámetro
    ''' EsPista de las casillas porque se puede cambiar libremente.</summary>
    Private Function hayPistas() As Boolean
        For Each aux As FenlaZo_TextBox In textboxes
            If Not aux.Text() = "" And aux.ForeColor.Equals(ColorPista) Then
                Return True
            End If
        Next
        Return False
    End Function
    Private Sub habilitarTextboxes()
        For Each temp As FenlaZo_TextBox In textboxes
            temp.EsEditable = True
        Next
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Try
            ' Clue mode does not apply to generated puzzles, whose clues are fixed.
            If sudoku.EsGenerado() Then
                Exit Sub
            End If

            If CheckBox1.Checked() Then
                ' Empty textboxes take the clue color so that numbers typed into them count as
                ' clues. All textboxes are unlocked so that existing clues can also be edited.
                coloreaTextboxesVacios(ColorPista)
                habilitarTextboxes()
            Else
                ' Empty textboxes return to the normal color, and filled clue-colored ones are
                ' locked.
                coloreaTextboxesVacios(ColorNormal)
                fijarPistas()
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, "FenlaZo - Excepción capturada")
        End Try
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            ' For a typed-in puzzle, the clues are pinned from the panel first so that the EsPista
            ' flags match it before vacia runs.
            If (Not sudoku.EsGenerado() And hayPistas()) Then establecePistas()
            sudoku.vacia()
            coloreaCasillas()
            refrescaCasillas()
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, "FenlaZo - Excepción capturada")
        End Try
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            ' This clears the error highlighting left by an earlier evaluation before a new one
            ' starts.
            coloreaCasillas()
            If sudoku.EstaSolucionado() Then
                MsgBox("¡Sudoku bien resuelto!", MsgBoxStyle.Information, "FenlaZo - ¡Felicidades!")
            Else
                trataEvaluacion(sudoku.evalua())
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, "FenlaZo - Excepción capturada")
        End Try
    End Sub
    Private Sub trataEvaluacion(ByVal evaluacion As FenlaZo_Evaluacion)
        ' Nothing means the puzzle does not have a single solution.
        If evaluacion Is Nothing Then
            MsgBox("El problema no es de solución única y no se puede evaluar.", MsgBoxStyle.Exclamation, "FenlaZo - Evaluación")
            Exit Sub
        End If
        Dim i, columnaTextbox, filaTextbox, columnaRegion, filaRegion, indiceTextbox, filaCelda, columnaCelda As Integer
        Dim regionActual As Integer
        For i = 0 To evaluacion.NumeroRegionesConError - 1
            ' Se obtiene la región con error:
            regionActual = evaluacion(i)
            ' Regions are numbered row by row. Each grid side equals filas por región times
            ' columnas por región, so the number of regions across a band equals
            ' numeroFilasRegion, which is why it is the divisor here. For 9x9, region 5 gives
            ' filaRegion 1 and columnaRegion 2.
            filaRegion = regionActual \ sudoku.numeroFilasRegion
            columnaRegion = regionActual Mod sudoku.numeroFilasRegion

            For filaCelda = 0 To sudoku.numeroFilasRegion - 1
                For columnaCelda = 0 To sudoku.numeroColumnasRegion - 1
                    columnaTextbox = columnaRegion * sudoku.numeroColumnasRegion + columnaCelda
                    filaTextbox = filaRegion * sudoku.numeroFilasRegion + filaCelda

                    ' Textboxes are stored row by row, so region 5 of a 9x9 grid starts at row 3,
                    ' column 6, which is index 6 + 9 * 3 = 33.
                    indiceTextbox = columnaTextbox + sudoku.numeroColumnas * filaTextbox

                    CType(textboxes(indiceTextbox), FenlaZo_TextBox).BackColor = ColorError
                Next
            Next
        Next
        Dim mensajeFinal As String = evaluacion.Mensaje
        ' When there are no errors, a board with no empty textbox counts as solved.
        If evaluacion.NumeroRegionesConError = 0 Then
            ' ¡No se encontro ningún error!
            If (numeroTextboxesVacios() = 0) Then
                mensajeFinal = "¡Sudoku solucionado! ¡Felicidades!"
            Else
                mensajeFinal = evaluacion.Mensaje & ControlChars.Cr & " Te quedan " & numeroTextboxesVacios() & " números."
            End If
        End If
        MsgBox(mensajeFinal, MsgBoxStyle.Information, "FenlaZo - Evaluación")
    End Sub
    Private Function numeroTextboxesVacios() As Integer
        Dim vacios As Integer = 0
        For Each aux As FenlaZo_TextBox In textboxes
            If (aux.Text.Equals("")) Then
                vacios += 1
            End If
        Next
        Return vacios
    End Function
    Private Sub coloreaCasillas()
        Dim columnaRegion, filaRegion, filaTextbox, columnaTextbox, indiceTextbox As Integer
        indiceTextbox = 0
        For filaTextbox = 0 To sudoku.numeroFilas - 1
            For columnaTextbox = 0 To sudoku.numeroColumnas - 1
                filaRegion = filaTextbox \ sudoku.numeroFilasRegion
                columnaRegion = columnaTextbox \ sudoku.numeroColumnasRegion

                CType(textboxes(indiceTextbox), FenlaZo_TextBox).BackColor = getColor(filaRegion, columnaRegion)

                indiceTextbox += 1
            Next
        Next
    End Sub
    ''' <summary>Se añade una pista al azar en una casilla vacía.</summary>
    ''' <remarks>Actualiza tanto el sudoku en la logíca como el form en la presentación.
    ''' </remarks>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            coloreaCasillas()
            ' This check has to come first, because the loop below only stops when it finds an
            ' empty textbox.
            If sudoku.EstaLleno() Then
                MsgBox("No hay donde poner la pista.", MsgBoxStyle.Exclamation, "FenlaZo - Advertencia")
            Else
                Dim tempCasilla As FenlaZo_Casilla
                Dim r As New Random()

                Dim alAzar As Integer = r.Next(0, textboxes.Count)
                While Not (CType(textboxes.Item(alAzar), FenlaZo_TextBox).Text.Equals(""))
                    alAzar = r.Next(0, textboxes.Count)
                End While

                ' alAzar is a row-major cell index, the same order in which anadeCasillas filled
                ' the list.
                Dim valor As Integer = sudoku.getPista(alAzar)
                CType(textboxes.Item(alAzar), FenlaZo_TextBox).EsEditable = False
                CType(textboxes(alAzar), FenlaZo_TextBox).ForeColor = ColorPista
                tempCasilla = CType(textboxes(alAzar), FenlaZo_TextBox).Casilla
                tempCasilla.Valor = valor
                tempCasilla.EsPista = True
                refrescaCasillas()
            End If
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, "FenlaZo - Excepción capturada")
        End Try
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            Dim ruta As String

            ruta = _creadorPdf.creaPdfSudoku(sudoku)

            ' This opens the file with its default application.
            System.Diagnostics.Process.Start(ruta)
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation, "FenlaZo - Excepción capturada")
        End Try
    End Sub
#Region "Métodos relacionados con las pistas"
    ''' <summary>
    ''' Se actualizan la etiqueta del número de pistas y los límites del
    ''' slider cuando cambia el tamaño del sudoku en el combo.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim indice As Integer
        ' Puede que haya que cambiar esto, si se cambian las dimensiones.
        Select Case ComboBox1.SelectedIndex
            Case 0
                indice = Sudoku.CUATRO_X_CUATRO
            Case 1, 2
                indice = Sudoku.SEIS_X_SEIS
            Case 3
                indice = Sudoku.NUEVE_X_NUEVE
            Case 4, 5
                indice = Sudoku.DOCE_X_DOCE
            Case 6
                indice = Sudoku.DIECISEIS_X_DIECISEIS
            Case Else
                Throw New Exception("Tamaño del sudoku no permitido.")
        End Select
        Label2.Text = Sudoku.getRangoPistasPorDimension(indice)(0) & " pistas"
        Label9.Text = Sudoku.getRangoPistasPorDimension(indice)(1) & " pistas"
        TrackBar1.Minimum = Sudoku.getRangoPistasPorDimension(indice)(0)
        TrackBar1.Maximum = Sudoku.getRangoPistasPorDimension(indice)(1)
        ' Mono's TrackBar keeps its value when the range moves; .NET brings it inside the range.
        TrackBar1.Value = Math.Min(Math.Max(TrackBar1.Value, TrackBar1.Minimum), TrackBar1.Maximum)
    End Sub
#End Region
End Class
