''' <summary>
''' Entry box bound to one cell. Keys write straight into the cell, and refresca copies the cell
''' back into Text.
''' </summary>
Public Class FenlaZo_TextBox : Inherits TextBox
#Region "Variables Privadas"
  Private _EsEditable As Boolean
  Private _casilla As FenlaZo_Casilla
#End Region
#Region "Propiedades"
  Public ReadOnly Property Casilla() As FenlaZo_Casilla
    Get
      Return _casilla
    End Get
  End Property
  Public Property EsEditable() As Boolean
    Set(ByVal Value As Boolean)
      _EsEditable = Value
    End Set
    Get
      Return _EsEditable
    End Get
  End Property
#End Region
  Public Sub New(ByVal lado As Integer, ByVal maximaCapacidad As Integer, ByVal nuevaCasilla As FenlaZo_Casilla)
    Dim tamañoFuente As Single
    ' The font grows with the box side: a side of 28 gives about 14.25 points.
    tamañoFuente = lado * 0.5089286!
    Me.AutoSize = False
    Me.BorderStyle = BorderStyle.FixedSingle
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", tamañoFuente, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.MaxLength = maximaCapacidad
    Me.Size = New System.Drawing.Size(lado, lado)
    Me.TextAlign = HorizontalAlignment.Center
    Me._EsEditable = True
    _casilla = nuevaCasilla
  End Sub
#Region "Métodos"
  Public Sub refresca()
    If Me._casilla.EstaEscrita Then
      Me.Text = Me._casilla.Valor
    Else
      Me.Text = ""
    End If
  End Sub
  Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
    MyBase.OnKeyPress(e)
    If Me._EsEditable = False Then
      e.Handled = True : Exit Sub
    End If
    ' The text as the key leaves it: the selection goes, and a digit goes in at the caret.
    Dim texto As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
    If Char.IsDigit(e.KeyChar) Then
      Try
        ' If the box (MaxLength) or the cell rejects the new value, such as 12 with a maximum
        ' of 9, the key is dropped.
        texto = texto.Insert(Me.SelectionStart, e.KeyChar)
        If texto.Length > Me.MaxLength Then e.Handled = True Else Me._casilla.Valor = Integer.Parse(texto)
      Catch ex As Exception
        e.Handled = True
      End Try
    ElseIf e.KeyChar = Chr(8) Then
      'Se borra la selección, o la cifra antes del cursor (retroceso):
      If Me.SelectionLength = 0 AndAlso Me.SelectionStart > 0 Then texto = Me.Text.Remove(Me.SelectionStart - 1, 1)
      If texto.Length = 0 Then
        Me._casilla.borrarValor()
      Else
        Me._casilla.Valor = Integer.Parse(texto)
      End If
    Else
      ' Only digits and Backspace get through.
      e.Handled = True
    End If
  End Sub
#End Region
#Region "Métodos públicos"
  ''' <summary>
  ''' Integer.Parse throws on empty text.
  ''' </summary>
  Public ReadOnly Property IntValue() As Integer
    Get
      Return Integer.Parse(Me.Text)
    End Get
  End Property
  Public ReadOnly Property DecimalValue() As Decimal
    Get
      Return Decimal.Parse(Me.Text)
    End Get
  End Property
#End Region
End Class
