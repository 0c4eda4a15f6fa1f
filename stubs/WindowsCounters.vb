' Stand-in for two Windows performance counters that Mono lacks: "Memory \ Committed Bytes" and
' "System \ Processes", which Form1 reads. It fills them from the machine's own figures in /proc.
' Mono shows a custom category only inside the process that created it, so Main publishes the
' counters here and then runs the GraphDemo.exe named by its first argument in this process.
Public Module WindowsCounters

    Sub Main(ByVal args As String())
        Publish()
        AppDomain.CurrentDomain.ExecuteAssembly(args(0))
    End Sub

    ' Creates the two categories and keeps their values current about twice a second.
    Public Sub Publish()
        Dim memory As New CounterCreationDataCollection
        memory.Add(New CounterCreationData("Committed Bytes", "", PerformanceCounterType.NumberOfItems64))
        PerformanceCounterCategory.Create("Memory", "", PerformanceCounterCategoryType.SingleInstance, memory)
        Dim system As New CounterCreationDataCollection
        system.Add(New CounterCreationData("Processes", "", PerformanceCounterType.NumberOfItems32))
        PerformanceCounterCategory.Create("System", "", PerformanceCounterCategoryType.SingleInstance, system)

        Dim committed As New PerformanceCounter("Memory", "Committed Bytes", False)
        Dim processes As New PerformanceCounter("System", "Processes", False)
        Dim updater As New Thread(Sub()
                                      Do
                                          committed.RawValue = CommittedBytes()
                                          processes.RawValue = ProcessCount()
                                          Thread.Sleep(500)
                                      Loop
                                  End Sub)
        updater.IsBackground = True
        updater.Start()
    End Sub

    ' The kernel's committed memory: Committed_AS in /proc/meminfo, given in kB.
    Private Function CommittedBytes() As Long
        For Each line As String In File.ReadAllLines("/proc/meminfo")
            If line.StartsWith("Committed_AS:") Then
                Return CLng(line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(1)) * 1024
            End If
        Next
        Return 0
    End Function

    ' The number of processes: the numeric entries of /proc.
    Private Function ProcessCount() As Integer
        Return Directory.GetDirectories("/proc").Count(Function(d) Path.GetFileName(d).All(AddressOf Char.IsDigit))
    End Function
End Module
