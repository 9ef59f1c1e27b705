Imports Sim_Tsunami
Imports Xunit

''' <summary>
''' The model's step and its drawing.
''' </summary>
Public Class ModelTests

  <Fact>
  Sub Culculus_spreads_the_block_and_keeps_the_water()
    Dim model As New Calculus()
    ' An 11-by-11 block of height 10 holds 1210 units of water, the total the sum check expects
    ' after three steps.
    For i As Integer = 60 To 70
      For j As Integer = 45 To 55
        model(i, j) = 10
      Next
    Next
    ' The depth at the Width edge is recorded to show the steps leave it unchanged.
    Dim edgeDepth As Single = model.Depth(Calculus.Width, 50)
    For s As Integer = 1 To 3
      model.Culculus()
    Next
    Assert.Equal(edgeDepth, model.Depth(Calculus.Width, 50))

    Dim sum As Double = 0
    For i As Integer = 0 To Calculus.Width
      For j As Integer = 0 To Calculus.Height
        sum += model(i, j)
      Next
    Next
    ' The sum is kept in Double and allowed 0.001 either way for Single rounding over three steps.
    Assert.InRange(sum, 1210 - 0.001, 1210 + 0.001)
    ' Cell (59,50) lies just left of the block, so a positive height there shows the water spread.
    Assert.True(model(59, 50) > 0)
  End Sub

  <Fact>
  Sub Drawings_paints_land_sea_height_and_count()
    Dim model As New Calculus()
    model(60, 50) = 1
    model(70, 50) = -1
    Dim drawing As New Drawing(model)
    Using bmp As New Bitmap(808, 528), counted As New Bitmap(808, 528)
      drawing.drawings(Graphics.FromImage(bmp))
      ' Samples the corner cell, the open cell (80,50), the raised cell and the lowered cell; all
      ' four colours must differ.
      Dim colours As Color() = {bmp.GetPixel(0 * 8 + 4, 0 * 5 + 2), bmp.GetPixel(80 * 8 + 4, 50 * 5 + 2),
                                bmp.GetPixel(60 * 8 + 4, 50 * 5 + 2), bmp.GetPixel(70 * 8 + 4, 50 * 5 + 2)}
      Assert.Equal(4, colours.Distinct().Count())

      drawing.times = 7
      drawing.drawings(Graphics.FromImage(counted))
      Dim differs As Boolean = False
      For x As Integer = 0 To 100
        For y As Integer = 505 To 527
          differs = differs Or bmp.GetPixel(x, y) <> counted.GetPixel(x, y)
        Next
      Next
      Assert.True(differs)
    End Using
  End Sub

End Class
