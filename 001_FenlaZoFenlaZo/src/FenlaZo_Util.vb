''' <summary>
''' Helpers shared by the grid model.
''' </summary>
Public Class FenlaZo_Util
  ''' <summary>
  ''' One character for a cell value: "0" for an empty cell, "1" to "9", then "A" for 10 up to
  ''' "G" for 16.
  ''' </summary>
  Public Shared Function getCaracterSudoku(ByVal valor As Integer) As Char
    Return "0123456789ABCDEFG".Chars(valor)
  End Function
End Class
