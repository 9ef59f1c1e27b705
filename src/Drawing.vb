Public Class Drawing
  Private model As New Calculus()
  ''' <summary>
  ''' Counts steps taken so far. Form1 advances it.
  ''' </summary>
  Public times As Integer

  ''' <summary>
  ''' Replaces the Calculus built by the field initializer with the shared one.
  ''' </summary>
  Sub New(ByVal cal As Calculus)
    model = cal
  End Sub

  ''' <summary>
  ''' Paints each cell as 8 x 5 pixels: land green, sea blue that turns lighter as the water rises
  ''' and darker as it falls. The step count goes in the strip under the cells.
  ''' </summary>
  Sub drawings(ByVal g As Graphics)
    Dim brush As New SolidBrush(Color.ForestGreen)
    For x As Integer = 0 To Calculus.Width
      For y As Integer = 0 To Calculus.Height
        If model.Depth(x, y) = 0 Then
          brush.Color = Color.ForestGreen
        Else
          brush.Color = Color.FromArgb(0, CInt(Math.Max(0, Math.Min(255, 128 + model(x, y) * 25))), 255)
        End If
        g.FillRectangle(brush, x * 8, y * 5, 8, 5)
      Next
    Next
    brush.Dispose()

    g.FillRectangle(Brushes.Black, 0, (Calculus.Height + 1) * 5, (Calculus.Width + 1) * 8, 23)
    g.DrawString("Step " & times, SystemFonts.DefaultFont, Brushes.White, 0, (Calculus.Height + 1) * 5 + 4)
  End Sub

End Class
