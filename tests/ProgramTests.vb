<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ProgramTests

    ' The program as the README starts it: the stand-in publishes the counters, then My.Application runs.
    Shared Sub New()
        Global.GraphDemo.WindowsCounters.Publish()
    End Sub

    ' Runs the program's own start and hands its main form to inspect once it has shown for waitMs.
    Private Shared Sub RunProgram(ByVal waitMs As Integer, ByVal inspect As Action(Of Form))
        Dim closer As New Timer With {.Interval = waitMs}
        Dim failure As Exception = Nothing
        AddHandler closer.Tick, Sub()
                                    If Application.OpenForms.Count = 0 Then Return
                                    closer.Stop()
                                    Try
                                        inspect(Application.OpenForms(0))
                                    Catch ex As Exception
                                        failure = ex
                                    End Try
                                    Application.OpenForms(0).Close()
                                End Sub
        closer.Start()
        Call New Global.GraphDemo.My.MyApplication().Run(New String() {})
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Fact>
    Public Sub StartOpensForm1WithItsTitle()
        Dim shown As Form = Nothing
        RunProgram(500, Sub(f) shown = f)
        Assert.IsType(Of Global.GraphDemo.Form1)(shown)
        Assert.Equal("Recursos do Sistema : Gráfico", shown.Text)
    End Sub

    <Fact>
    Public Sub ReadoutsShowTheMachinesFigures()
        RunProgram(3000, Sub(f)
                             Dim form = DirectCast(f, Global.GraphDemo.Form1)
                             Dim committedKB = CLng(Regex.Match(File.ReadAllText("/proc/meminfo"), "Committed_AS:\s+(\d+)").Groups(1).Value)
                             Dim processes = Process.GetProcesses().Length
                             Assert.Matches("^-?\d+([.,]\d+)? ?%$", form.lblUsoCPU.Text)
                             Assert.Matches("^\d+ KB$", form.lblMemoria.Text)
                             Assert.InRange(CLng(form.lblMemoria.Text.Replace(" KB", "")), committedKB * 9 \ 10, committedKB * 11 \ 10)
                             Assert.InRange(CInt(form.lblProcessos.Text), processes - 5, processes + 5)
                         End Sub)
    End Sub

    <Fact>
    Public Sub GraphDrawsEachLineAtItsValue()
        RunProgram(3000, Sub(f)
                             Dim form = DirectCast(f, Global.GraphDemo.Form1)
                             form.tmrClock.Stop()
                             Application.DoEvents()
                             Threading.Thread.Sleep(300)
                             Dim panel = form.PainelGrafico
                             Dim shot As New Bitmap(panel.ClientSize.Width, panel.ClientSize.Height)
                             Graphics.FromImage(shot).CopyFromScreen(panel.PointToScreen(Point.Empty), Point.Empty, shot.Size)
                             Dim h As Single = panel.Height
                             Dim cpu = Double.Parse(form.lblUsoCPU.Text.Replace("%", "").Trim()) / 100
                             Dim memory = CDbl(form.lblMemoria.Text.Replace(" KB", ""))
                             Dim processes = CDbl(form.lblProcessos.Text)
                             Dim isRed = Function(c As Color) c.R > 150 AndAlso c.G < 100 AndAlso c.B < 100
                             Dim isBlue = Function(c As Color) c.B > 150 AndAlso c.R < 100 AndAlso c.G < 100
                             Dim isGreen = Function(c As Color) c.G > 80 AndAlso c.R < 80 AndAlso c.B < 80
                             Assert.InRange(TopOfLastLine(shot, isRed), h - cpu * h - 50 - 5, h - cpu * h - 50 + 5)
                             Assert.InRange(TopOfLastLine(shot, isBlue), h - memory / 3929000 * h - 50 - 3, h - memory / 3929000 * h - 50 + 3)
                             Assert.InRange(TopOfLastLine(shot, isGreen), h - processes / 100 * h - 50 - 3, h - processes / 100 * h - 50 + 3)
                         End Sub)
    End Sub

    ' The highest row of the colour in the rightmost columns that hold it: where the last tick drew.
    Private Shared Function TopOfLastLine(ByVal shot As Bitmap, ByVal isColour As Func(Of Color, Boolean)) As Integer
        For x = shot.Width - 1 To 0 Step -1
            For y = 0 To shot.Height - 1
                If isColour(shot.GetPixel(x, y)) Then
                    Return Enumerable.Range(Math.Max(0, x - 2), 3).Min(
                        Function(c) Enumerable.Range(0, shot.Height).Where(Function(r) isColour(shot.GetPixel(c, r))).DefaultIfEmpty(shot.Height).Min())
                End If
            Next
        Next
        Return -1
    End Function
End Class
