''' <summary>
''' Steps a linear shallow-water model on cells indexed 0 to Width by 0 to Height, each array
''' keeping two time layers: layer 0 is the current state and layer 1 the next. The constructor
''' gives each cell a still-water depth that grows with the column and sets it to zero over land
''' blocks. Culculus reads layer 0, writes layer 1 for the inner cells, then copies layer 1 back
''' into layer 0. The default property reads and writes layer 0 heights, so values set before the
''' first step become the starting wave.
''' </summary>
Public Class Calculus

  Public Const Width As Integer = 100
  Public Const Height As Integer = 100
  Public Const Time_M As Integer = 500


  Private Const dx As Single = 5000
  Private Const dy As Single = 5000
  Private Const g As Single = 9.8

  Private test As Integer

  ''' <summary>
  ''' Surface height above still water. The Single elements start at zero, so the sea is flat until
  ''' a caller sets heights.
  ''' </summary>
  Private H(Width, Height, 1) As Single
  Private Wave_X(Width, Height, 1) As Grid
  Private Wave_Y(Width, Height, 1) As Grid

  Sub New()

    For i As Integer = 0 To Width
      For j As Integer = 0 To Height
        For T As Integer = 0 To 1


          Wave_X(i, j, T) = New Grid
          Wave_Y(i, j, T) = New Grid


          ' Column 10 gets depth 60 * 10 + 500 = 1100. The tests below then set land depth to
          ' zero, with And binding tighter than Or.
          Wave_X(i, j, T).Wave_Depth = 60 * i + 500
          Wave_Y(i, j, T).Wave_Depth = 60 * i + 500

          Wave_X(i, j, T).Wave_V = 0
          Wave_Y(i, j, T).Wave_V = 0

          If i < 10 And j < 50 Or j < 10 And i < 30 Then
            Wave_X(i, j, T).Wave_Depth = 0
            Wave_Y(i, j, T).Wave_Depth = 0
          End If

          If i < 5 Then
            Wave_X(i, j, T).Wave_Depth = 0
            Wave_Y(i, j, T).Wave_Depth = 0
          End If

          If i < 20 And j > 80 Then
            Wave_X(i, j, T).Wave_Depth = 0
            Wave_Y(i, j, T).Wave_Depth = 0
          End If

        Next
      Next
    Next

  End Sub

  Sub Culculus()

    For T1 As Integer = 0 To 100
      For i As Integer = 1 To Width - 1
        For j As Integer = 1 To Height - 1
          ' Edge cells copy their inner neighbour's velocity by value, so each keeps its own Grid
          ' object.
          Wave_X(0, j, 0).Wave_V = Wave_X(1, j, 0).Wave_V
          Wave_X(Width, j, 0).Wave_V = Wave_X(Width - 1, j, 0).Wave_V
          Wave_Y(i, 0, 0).Wave_V = Wave_Y(i, 1, 0).Wave_V
          Wave_Y(i, Height, 0).Wave_V = Wave_Y(i, Height - 1, 0).Wave_V
          H(0, j, 0) = H(1, j, 0)
          H(i, 0, 0) = H(i, 1, 0)
          H(Width, j, 0) = H(Width - 1, j, 0)
          H(i, Height, 0) = H(i, Height - 1, 0)


          ' Momentum step: the velocity falls by g times the central height slope. A height
          ' difference of 10 across two cells gives 9.8 * 10 / 10000 = 0.0098.
          Wave_X(i, j, 1).Wave_V = Wave_X(i, j, 0).Wave_V - g * (H(i + 1, j, 0) - H(i - 1, j, 0)) / (dx * 2)
          Wave_Y(i, j, 1).Wave_V = Wave_Y(i, j, 0).Wave_V - g * (H(i, j + 1, 0) - H(i, j - 1, 0)) / (dy * 2)

          ' Continuity step: the height falls by the central divergence of the flux, velocity
          ' times depth.
          H(i, j, 1) = H(i, j, 0) - ((Wave_X(i + 1, j, 0).Wave_V * Wave_X(i + 1, j, 0).Wave_Depth - Wave_X(i - 1, j, 0).Wave_V * Wave_X(i - 1, j, 0).Wave_Depth) / (dx * 2) + (Wave_Y(i, j + 1, 0).Wave_V * Wave_Y(i, j + 1, 0).Wave_Depth - Wave_Y(i, j - 1, 0).Wave_V * Wave_Y(i, j - 1, 0).Wave_Depth) / (dy * 2))
        Next
      Next
    Next

    For i As Integer = 0 To Width
      For j As Integer = 0 To Height
        ' Velocities are copied by value, so the two layers keep their own Grid objects.
        Wave_X(i, j, 0).Wave_V = Wave_X(i, j, 1).Wave_V
        Wave_Y(i, j, 0).Wave_V = Wave_Y(i, j, 1).Wave_V
        H(i, j, 0) = H(i, j, 1)
      Next
    Next

  End Sub
  Default Property Wave_Height(ByVal x As Integer, ByVal y As Integer) As Single

    Get
      Return H(x, y, 0)
    End Get
    Set(ByVal Value As Single)

      H(x, y, 0) = Value
    End Set
  End Property

  ''' <summary>
  ''' Reads and writes only the layer 0 Wave_X depth. Zero marks land.
  ''' </summary>
  Property Depth(ByVal x As Integer, ByVal y As Integer) As Single
    Get
      Return Wave_X(x, y, 0).Wave_Depth
    End Get
    Set(ByVal Value As Single)

      Wave_X(x, y, 0).Wave_Depth = Value
    End Set
  End Property


End Class
