Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        AddHandler MyBase.Load, AddressOf Form1_Load
    End Sub

    ''' <summary>
    ''' Drawing is given this same instance, so the steps run here are what it draws.
    ''' </summary>
    Dim simCalculus As New Calculus()
    Dim simDrawing As New Drawing(simCalculus)

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' Puts the tsunami source on the model: the sea stands 10 higher over columns 60 to 70 and rows
    ''' 45 to 55.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For i As Integer = 60 To 70
            For j As Integer = 45 To 55
                simCalculus(i, j) = 10
            Next
        Next
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Dim g As Graphics = PictureBox1.CreateGraphics()
        ' Steps stop once times passes Time_M, so 501 steps run counting from zero; after that,
        ' clicks only redraw.
        If simDrawing.times <= Calculus.Time_M Then
            simCalculus.Culculus()
            simDrawing.times += 1
        End If
        simDrawing.drawings(g)
        g.Dispose()
    End Sub


    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        simDrawing.drawings(e.Graphics)

    End Sub

    ''' <summary>
    ''' Runs every 1000 ms and uses the same stepping rule as a click.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim g As Graphics = PictureBox1.CreateGraphics()

        If simDrawing.times <= Calculus.Time_M Then
            simCalculus.Culculus()
            simDrawing.times += 1
        End If
        simDrawing.drawings(g)
        g.Dispose()

        Application.DoEvents()
    End Sub
End Class
