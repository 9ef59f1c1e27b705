''' <summary>
''' Holds one cell's still-water depth and velocity.
''' </summary>
Public Class Grid

  Public Wave_Depth As Single
  Public Wave_V As Single

  Sub New()

  End Sub
End Class
