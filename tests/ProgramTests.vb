<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests run one at a time, as the assembly attribute above requires, because each one starts
''' the real application loop and reads Application.OpenForms(0), which two concurrent runs would
''' share.
''' </summary>
Public Class ProgramTests

    ' The program as the README starts it: the stand-in publishes the counters, then My.Application runs.
    Shared Sub New()
        ' The shared constructor runs once before the first test, so the categories are created
        ' once and their updater thread is already refreshing values when Form1 first reads them.
        Global.GraphDemo.WindowsCounters.Publish()
    End Sub

    ' Runs the program's own start and hands its main form to inspect once it has shown for waitMs.
    Private Shared Sub RunProgram(ByVal waitMs As Integer, ByVal inspect As Action(Of Form))
        ' A Tick-based Timer fires on the message-loop thread, so it only starts ticking once Run
        ' below has entered its loop.
        Dim closer As New Timer With {.Interval = waitMs}
        Dim failure As Exception = Nothing
        AddHandler closer.Tick, Sub()
                                    ' Ticks that come before the main form exists are ignored and
                                    ' the timer keeps going, so inspect sees the form no sooner
                                    ' than waitMs after start.
                                    If Application.OpenForms.Count = 0 Then Return
                                    ' The timer is stopped before inspect runs, so the DoEvents
                                    ' calls inside inspect cannot re-enter this handler.
                                    closer.Stop()
                                    Try
                                        inspect(Application.OpenForms(0))
                                    Catch ex As Exception
                                        ' The exception is kept rather than thrown here, where it
                                        ' would land in the message loop. RunProgram rethrows it
                                        ' after Run returns, so the test reports it.
                                        failure = ex
                                    End Try
                                    ' The form is closed whether inspect passed or failed, so a
                                    ' failing check still lets Run return.
                                    Application.OpenForms(0).Close()
                                End Sub
        closer.Start()
        ' Run blocks inside the message loop until the form closes.
        Call New Global.GraphDemo.My.MyApplication().Run(New String() {})
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Fact>
    Public Sub StartOpensForm1WithItsTitle()
        Dim shown As Form = Nothing
        ' The lambda only records the form. The assertions run after Run has returned.
        RunProgram(500, Sub(f) shown = f)
        Assert.IsType(Of Global.GraphDemo.Form1)(shown)
        Assert.Equal("Recursos do Sistema : Gráfico", shown.Text)
    End Sub

    <Fact>
    Public Sub ReadoutsShowTheMachinesFigures()
        RunProgram(3000, Sub(f)
                             Dim form = DirectCast(f, Global.GraphDemo.Form1)
                             ' The label comes from a counter refreshed every 500 ms, so 10% slack
                             ' is allowed. For 4,000,000 kB the accepted range is 3,600,000 to
                             ' 4,400,000.
                             Dim committedKB = CLng(Regex.Match(File.ReadAllText("/proc/meminfo"), "Committed_AS:\s+(\d+)").Groups(1).Value)
                             Dim processes = Process.GetProcesses().Length
                             Assert.Matches("^-?\d+([.,]\d+)? ?%$", form.lblUsoCPU.Text)
                             Assert.Matches("^\d+ KB$", form.lblMemoria.Text)
                             Assert.InRange(CLng(form.lblMemoria.Text.Replace(" KB", "")), committedKB * 9 \ 10, committedKB * 11 \ 10)
                             ' Processes start and end between the two readings, so the count may
                             ' differ by up to 5.
                             Assert.InRange(CInt(form.lblProcessos.Text), processes - 5, processes + 5)
                         End Sub)
    End Sub

    <Fact>
    Public Sub GraphDrawsEachLineAtItsValue()
        ' A busy machine: over 100 processes and over 4 GB of committed memory.
        Dim sleepers = Enumerable.Range(0, Math.Max(0, 110 - Process.GetProcesses().Length)).Select(Function(i) Process.Start("sleep", "60")).ToList()
        ' Eight blocks of 512L << 20 = 536,870,912 bytes add 4 GiB.
        Dim committed = Enumerable.Range(0, 8).Select(Function(i) Runtime.InteropServices.Marshal.AllocHGlobal(New IntPtr(512L << 20))).ToList()
        ' Finally removes the extra load even when an assertion fails.
        Try
            RunProgram(3000, Sub(f)
                                 Dim form = DirectCast(f, Global.GraphDemo.Form1)
                                 Dim panel = form.PainelGrafico
                                 Dim isRed = Function(c As Color) c.R > 150 AndAlso c.G < 100 AndAlso c.B < 100
                                 Dim isBlue = Function(c As Color) c.B > 150 AndAlso c.R < 100 AndAlso c.G < 100
                                 Dim isGreen = Function(c As Color) c.G > 80 AndAlso c.R < 80 AndAlso c.B < 80
                                 Dim shot As Bitmap = Nothing
                                 ' Stops the clock and captures the panel; the last tick's red line ends on the baseline, always
                                 ' in view, at the rightmost red column.
                                 Dim lastX = Function()
                                                 ' Stopping tmrClock ties the capture and labels to
                                                 ' one tick. DoEvents and the 300 ms pause let that
                                                 ' tick's painting reach the screen before
                                                 ' CopyFromScreen.
                                                 form.tmrClock.Stop()
                                                 Application.DoEvents()
                                                 Threading.Thread.Sleep(300)
                                                 shot = New Bitmap(panel.ClientSize.Width, panel.ClientSize.Height)
                                                 Graphics.FromImage(shot).CopyFromScreen(panel.PointToScreen(Point.Empty), Point.Empty, shot.Size)
                                                 Return Enumerable.Range(0, shot.Width).Last(Function(x) Enumerable.Range(0, shot.Height).Any(Function(y) isRed(shot.GetPixel(x, y))))
                                             End Function
                                 ' The panel holds a sweep of ticks 10 px apart, so a sweep more ends the last line where it ended before.
                                 Dim before = lastX()
                                 ' For a 410 px panel this gives 400 \ 10 + 1 = 41 ticks.
                                 Dim sweep = (panel.Width - 10) \ 10 + 1
                                 Dim ticks = 0
                                 AddHandler form.tmrClock.Tick, Sub() ticks += 1
                                 ' We are inside a Tick handler on the UI thread, so the loop must
                                 ' pump messages for tmrClock to tick at all.
                                 form.tmrClock.Interval = 1
                                 form.tmrClock.Start()
                                 Do While ticks < sweep
                                     Application.DoEvents()
                                 Loop
                                 Dim after = lastX()
                                 Assert.InRange(after, before - 1, before + 1)
                                 Dim h As Single = panel.Height
                                 Dim cpu = Double.Parse(form.lblUsoCPU.Text.Replace("%", "").Trim()) / 100
                                 Dim memory = CDbl(form.lblMemoria.Text.Replace(" KB", ""))
                                 Dim physicalKB = CDbl(Regex.Match(File.ReadAllText("/proc/meminfo"), "MemTotal:\s+(\d+)").Groups(1).Value)
                                 Dim processes = CDbl(form.lblProcessos.Text)
                                 ' The topmost row whose five columns ending at after hold the
                                 ' colour. If none match, shot.Height is returned, which fails the
                                 ' range check.
                                 Dim top = Function(isColour As Func(Of Color, Boolean)) Enumerable.Range(0, shot.Height).Where(
                                     Function(y) Enumerable.Range(after - 4, 5).Any(Function(x) isColour(shot.GetPixel(x, y)))).DefaultIfEmpty(shot.Height).First()
                                 ' DesenharGrafico's rule: zero 50 px above the panel bottom, full scale at its top.
                                 Dim at = Function(fraction As Double) (h - 50) - fraction * (h - 50)
                                 ' With h = 400 the zero line is at y 350, so 25% CPU gives 350 −
                                 ' 0.25 × 350 = 262.5.
                                 Dim redY = at(cpu)
                                 Dim blueY = at(memory / physicalKB)
                                 ' The scale is max(100, processes). With 110 processes the
                                 ' fraction is 1 and the line sits at y 0.
                                 Dim greenY = at(processes / Math.Max(100, processes))
                                 Assert.InRange(top(isRed), redY - 5, redY + 5)
                                 Assert.InRange(top(isBlue), blueY - 3, blueY + 3)
                                 Assert.InRange(top(isGreen), greenY - 3, greenY + 3)
                             End Sub)
        Finally
            ' When the machine already had 110 processes, the list is empty and nothing is killed.
            sleepers.ForEach(Sub(p) p.Kill())
            committed.ForEach(AddressOf Runtime.InteropServices.Marshal.FreeHGlobal)
        End Try
    End Sub
End Class
