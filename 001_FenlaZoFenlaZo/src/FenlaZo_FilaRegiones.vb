''' <summary>
''' Declares a private ArrayList of regions and no other members.
''' </summary>
Public Class FenlaZo_FilaRegiones
  Dim regiones As ArrayList
End Class
