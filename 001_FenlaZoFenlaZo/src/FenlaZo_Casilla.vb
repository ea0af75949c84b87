''' <summary>
''' Holds one sudoku cell: its value, whether it is a clue, and a list of candidate values. A value
''' of 0 means the cell is empty, and the Valor setter keeps EstaEscrita in step with that, so
''' borrarValor, which sets 0, also clears the written flag. Two cells are equal when their values
''' match and their candidate lists hold the same values in any order.
''' </summary>
Public Class FenlaZo_Casilla
#Region "Variables privadas"
  Private _EstaEscrita As Boolean
  Private _EsPista As Boolean
  Private _maximoValor As Integer
  Private _Valor As Integer
  Private _PosiblesValores As New ArrayList
#End Region
#Region "Propiedades"
  Public Property EsPista() As Boolean
    Get
      Return _EsPista
    End Get
    Set(ByVal Value As Boolean)
      _EsPista = Value
    End Set
  End Property
  Public Property Valor() As Integer
    Get
      Return _Valor
    End Get
    Set(ByVal Value As Integer)
      ' The allowed range is 0 to the maximum given to the constructor, with 0 meaning empty. With
      ' a maximum of 9, both 10 and -1 throw and leave the old value in place.
      If Value < 0 Or Value > _maximoValor Then
        Throw New Exception("El valor no está permitido.")
      Else
        _Valor = Value
        If _Valor = 0 Then
          _EstaEscrita = False
        Else
          _EstaEscrita = True
        End If
      End If
    End Set
  End Property
  Public ReadOnly Property EstaEscrita() As Boolean
    Get
      Return _EstaEscrita
    End Get
  End Property

#End Region
  Public Sub New(ByVal maximoValor As Integer)
    _maximoValor = maximoValor
    _EsPista = False
    ' Every cell starts empty, with EstaEscrita False and no clue mark.
    borrarValor()
  End Sub
#Region "Metodos públicos"
  Public Sub borrarValor()
    Valor = 0
  End Sub
  Public Sub anadePosibleValor(ByVal posibleValor As Integer)
    _PosiblesValores.Add(posibleValor)
  End Sub
  Public Function getNumeroPosiblesValores() As Integer
    Return _PosiblesValores.Count
  End Function
  Public Function getPosibleValor(ByVal indice As Integer) As Integer
    Return CType(_PosiblesValores(indice), Integer)
  End Function
  Public Overrides Function Equals(ByVal objeto As Object) As Boolean
    Dim i, j As Integer
    If ((objeto Is Nothing) OrElse (Not Me.GetType Is objeto.GetType)) Then
      Return False
    End If
    Dim casillaObjeto As FenlaZo_Casilla
    casillaObjeto = CType(objeto, FenlaZo_Casilla)
    If Valor <> casillaObjeto.Valor Or getNumeroPosiblesValores <> casillaObjeto.getNumeroPosiblesValores Then Return False
    Dim noEncontrado As Boolean
    Dim posibleValor As Integer
    For i = 0 To getNumeroPosiblesValores() - 1
      posibleValor = Me.getPosibleValor(i)
      noEncontrado = True
      ' Only membership is checked, so the order of candidates is ignored: {3,5} equals {5,3}.
      For j = 0 To getNumeroPosiblesValores() - 1
        If (posibleValor = casillaObjeto.getPosibleValor(j)) Then noEncontrado = False : Exit For
      Next
      If (noEncontrado) Then Return False
    Next
    Return True
  End Function
#End Region
End Class
