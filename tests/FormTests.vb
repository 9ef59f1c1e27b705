Imports System.Reflection
Imports Sim_Tsunami
Imports Xunit

' Forms and their timers belong to the thread that made them: run one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Start, Load, Click and Timer, each through Form1 as the program runs it.
''' </summary>
Public Class FormTests

  ''' <summary>
  ''' Reads a private instance field of Form1 by name through reflection; if the name is misspelt,
  ''' GetField returns Nothing and the call fails with a NullReferenceException.
  ''' </summary>
  Private Shared Function Field(ByVal form As Form1, ByVal name As String) As Object
    Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
  End Function

  <Fact>
  Sub Main_opens_the_window()
    Dim opened As Form = Nothing
    Dim visible As Boolean
    Dim close As EventHandler = Nothing
    ' Runs once, on the first Idle while Main's message loop is pumping, then removes itself; the
    ' test relies on closing the window to let Form1.Main return here.
    close = Sub(sender, e)
              RemoveHandler Application.Idle, close
              opened = Application.OpenForms(0)
              ' Visible is read before Close, since a closed form is no longer visible.
              visible = opened.Visible
              opened.Close()
            End Sub
    AddHandler Application.Idle, close
    Form1.Main()
    Assert.IsType(Of Form1)(opened)
    Assert.True(visible)
  End Sub

  <Fact>
  Sub Load_puts_the_raised_block_on_the_picture()
    Using form As New Form1()
      form.Show()
      Dim picture As Control = form.Controls(0)
      Using bmp As New Bitmap(picture.Width, picture.Height)
        picture.DrawToBitmap(bmp, New Rectangle(0, 0, picture.Width, picture.Height))
        ' Cells are sampled at the centre of 8-by-5-pixel tiles: cell (65,50) is pixel (524,252),
        ' inside the raised block, and cell (80,50) is pixel (644,252), outside it.
        Assert.NotEqual(bmp.GetPixel(80 * 8 + 4, 50 * 5 + 2), bmp.GetPixel(65 * 8 + 4, 50 * 5 + 2))
      End Using
    End Using
  End Sub

  <Fact>
  Sub Click_steps_until_the_count_passes_Time_M()
    Using form As New Form1()
      form.Show()
      Dim model As Calculus = Field(form, "simCalculus")
      Dim drawing As Drawing = Field(form, "simDrawing")
      Dim click As MethodInfo = GetType(Form1).GetMethod("PictureBox1_Click", BindingFlags.NonPublic Or BindingFlags.Instance)

      ' The first step only sets the velocities; the heights move from the second on.
      click.Invoke(form, {Nothing, EventArgs.Empty})
      Assert.Equal(1, drawing.times)
      click.Invoke(form, {Nothing, EventArgs.Empty})
      Assert.Equal(2, drawing.times)
      Dim height As Single = model(59, 50)
      Assert.NotEqual(0.0F, height)

      ' With the count past Time_M, the click must do nothing: the count stays at Time_M + 1 and
      ' the height at (59,50) is unchanged.
      drawing.times = Calculus.Time_M + 1
      click.Invoke(form, {Nothing, EventArgs.Empty})
      Assert.Equal(Calculus.Time_M + 1, drawing.times)
      Assert.Equal(height, model(59, 50))
    End Using
  End Sub

  <Fact>
  Sub Timer_steps_each_second()
    Using form As New Form1()
      form.Show()
      Dim drawing As Drawing = Field(form, "simDrawing")
      Dim clock As Stopwatch = Stopwatch.StartNew()
      ' Pumps messages on this thread for 1.5 seconds, so a one-second timer owned by the form
      ' gets at least one tick.
      While clock.ElapsedMilliseconds < 1500
        Application.DoEvents()
      End While
      Assert.True(drawing.times > 0)
    End Using
  End Sub

End Class
