''' <summary>
''' Carries the result of checking the grid: the numbers of the regions that hold a wrong value, and
''' a message chosen by whether that list is empty.
''' </summary>
Public Class FenlaZo_Evaluacion
  Private _mensaje As String
  Private _numeroRegionesConError As Integer
  Private _regionesConError As ArrayList
  Public ReadOnly Property Mensaje() As String
    Get
      Return _mensaje
    End Get
  End Property
  Default Public ReadOnly Property RegionConError(ByVal indice As Integer) As Integer
    Get
      Return CType(_regionesConError(indice), Integer)
    End Get
  End Property
  Public ReadOnly Property NumeroRegionesConError() As Integer
    Get
      Return _numeroRegionesConError
    End Get
  End Property
  Public Sub New(ByVal nuevasRegionesConError As ArrayList)
    _regionesConError = nuevasRegionesConError
    ' The count is taken once here, and RegionConError reads the stored list by index.
    _numeroRegionesConError = nuevasRegionesConError.Count
    If _numeroRegionesConError = 0 Then
      _mensaje = "¡Por ahora bien!"
    Else
      _mensaje = "Algo falla en las regiones coloreadas."
    End If
  End Sub

End Class
