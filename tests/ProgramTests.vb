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
                             ' The last tick's red line ends on the baseline, always in view, at the rightmost red column.
                             Dim lastX = Enumerable.Range(0, shot.Width).Last(Function(x) Enumerable.Range(0, shot.Height).Any(Function(y) isRed(shot.GetPixel(x, y))))
                             Dim top = Function(isColour As Func(Of Color, Boolean)) Enumerable.Range(0, shot.Height).Where(
                                 Function(y) Enumerable.Range(lastX - 4, 5).Any(Function(x) isColour(shot.GetPixel(x, y)))).DefaultIfEmpty(shot.Height).First()
                             ' DesenharGrafico's rule; above the panel the CPU spike is cut at its top and a level line is not seen.
                             Dim at = Function(fraction As Double) h - fraction * h - 50
                             Dim level = Function(y As Double) If(y < -3, shot.Height, y)
                             Dim redY = Math.Max(0, at(cpu))
                             Dim blueY = level(at(memory / 3929000))
                             Dim greenY = level(at(processes / 100))
                             Assert.InRange(top(isRed), redY - 5, redY + 5)
                             Assert.InRange(top(isBlue), blueY - 3, blueY + 3)
                             Assert.InRange(top(isGreen), greenY - 3, greenY + 3)
                         End Sub)
    End Sub
End Class
