''' <summary>
''' Parses a solver's text result into solution strings, a solution count, a rating and a time in
''' milliseconds. Text starting with "0 " is read at fixed offsets. Any other text is split on '#'
''' up to ", rating ", and the rating and time are read between the markers ", rating ", ", time "
''' and " ms".
''' </summary>
Public Class FenlaZo_Solucion
#Region "Determinación de solución(es)"
#Region "Variables Privadas"
  Private _soluciones As New ArrayList
  Private _numeroSolucionesDisponibles As Integer
  Private _numeroSolucionesReal As String
  Private _calificacion As String
  Private _tiempo As Integer
#End Region
#Region "Propiedades Públicas"
  Default Public ReadOnly Property Solucion(ByVal indice As Integer) As String
    Get
      Return (CType(_soluciones(indice), String))
    End Get
  End Property
  Public ReadOnly Property NumeroSolucionesDisponibles() As Integer
    Get
      Return (_numeroSolucionesDisponibles)
    End Get
  End Property
  Public ReadOnly Property NumeroSolucionesReal() As String
    Get
      Return (_numeroSolucionesReal)
    End Get
  End Property
  Public ReadOnly Property Calificacion() As String
    Get
      Return (_calificacion)
    End Get
  End Property
  Public ReadOnly Property Tiempo() As Integer
    Get
      Return (_tiempo)
    End Get
  End Property
#End Region
#Region "Constructores"
  Public Sub New(ByVal cadenaSolucion As String)
    If cadenaSolucion.StartsWith("0 ") Then
      _numeroSolucionesDisponibles = 0
      _numeroSolucionesReal = cadenaSolucion.Substring(0, 12)
      _calificacion = cadenaSolucion.Substring(14, 19)
      Dim nuevoInicio As Integer = cadenaSolucion.IndexOf(" ms")
      _tiempo = Integer.Parse(cadenaSolucion.Substring(40, nuevoInicio - 40))
    Else
      Dim nuevoInicio As Integer = cadenaSolucion.IndexOf(", rating ")
      ' Every piece except the last is a solution, and the last piece is the reported count. For
      ' "A#B#2, rating x, time 5 ms", the solutions are A and B, NumeroSolucionesReal is "2", the
      ' rating is "x" and the time is 5.
      Dim solucionesPartidas() As String = cadenaSolucion.Substring(0, nuevoInicio).Split(New Char() {"#"c})
      Dim i As Integer
      For i = 0 To solucionesPartidas.Length - 2 Step 1
        _soluciones.Add(solucionesPartidas(i))
      Next i
      _numeroSolucionesDisponibles = _soluciones.Count
      ' After the loop, i equals Length - 1, which is the index of the last piece.
      _numeroSolucionesReal = solucionesPartidas(i)
      nuevoInicio = nuevoInicio + 9
      Dim nuevoFin As Integer = cadenaSolucion.IndexOf(", time ")
      _calificacion = cadenaSolucion.Substring(nuevoInicio, nuevoFin - nuevoInicio)
      nuevoInicio = nuevoFin + 7
      nuevoFin = cadenaSolucion.IndexOf(" ms")
      _tiempo = Integer.Parse(cadenaSolucion.Substring(nuevoInicio, nuevoFin - nuevoInicio))
    End If
  End Sub
#End Region
#End Region
End Class
