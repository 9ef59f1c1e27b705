''' <summary>
''' Holds one cell's still-water depth and velocity. Being a class, it is shared between cells when
''' assigned.
''' </summary>
Public Class Grid

  Public Wave_Depth As Single
  Public Wave_V As Single

  Sub New()

  End Sub
End Class
