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

End Class
