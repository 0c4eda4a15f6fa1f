Public Class Form1

    Dim g As Graphics          'display grapichs area
    Dim m_sngX As Single = 0       'starting x value
    Dim m_sngY As Single         'starting y value
    Dim m_sngCPUY As Single        'starting y value for cpu
    Dim m_sngProcsY As Single      'starting y value for procs
    Dim m_sngMemY As Single        'starting y value for memory
    Dim cntr As Integer = 0
    Dim m_sngMemKB As Single = My.Computer.Info.TotalPhysicalMemory / 1024   'physical memory in KB, the memory scale
    Dim m_sngMaxProcs As Single = 100     'most processes seen, at least 100, the process scale

    Dim penCPU As New Pen(Color.Red, 2)       'line for cpu
    Dim penProcs As New Pen(Color.Green, 3)   'line for processes
    Dim penMem As New Pen(Color.Blue, 4)      'line for Memory

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Lines drawn here are not kept; a repaint of the panel clears them.
        g = PainelGrafico.CreateGraphics()
        PainelGrafico.BackColor = Color.White
        m_sngY = PainelGrafico.Height               'set y to fit the panel window
        txtCPU.BackColor = Color.Red
        txtMemoria.BackColor = Color.Blue
        txtProcessos.BackColor = Color.Green

    End Sub


    Private Sub tmrClock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClock.Tick
        Dim sngCPU As Single            'counters for performance results
        Dim sngProcs As Single
        Dim sngMemory As Single

        ' Scaled to a 0-1 fraction, e.g. 37.5 becomes 0.375, for the "p" format and the chart
        ' height.
        sngCPU = PfcCPU.NextValue / 100
        sngProcs = PfcProcessos.NextValue
        sngMemory = PfcMemoria.NextValue / 1024

        'Output numeric values
        lblUsoCPU.Text = sngCPU.ToString("p")   'percent value
        lblMemoria.Text = sngMemory.ToString("f0") & " KB"
        lblProcessos.Text = sngProcs.ToString

        DesenharGrafico(sngCPU, sngProcs, sngMemory)

        cntr += 1
    End Sub

    Private Sub DesenharGrafico(ByVal sglCPU As Single, ByVal sglProc As Single, ByVal sglMem As Single)

        'Draw values between previous point and new point

        '---------------------------------------------
        Dim sngY As Single

        ' Zero lands 50 px above the panel bottom and full scale at its top; e.g. height 296, CPU 0.5
        ' gives y 123.
        sngY = PainelGrafico.Height - 50
        ' At the right edge the graph starts again from the left on a cleared panel.
        If m_sngX + 10 > PainelGrafico.Width Then
            m_sngX = 0
            g.Clear(PainelGrafico.BackColor)
        End If
        ' Each sample starts from the baseline, m_sngY - 50, not from the previous value, so with
        ' the next line it draws a spike.
        g.DrawLine(penCPU, m_sngX, m_sngY - 50, m_sngX + 10, sngY - (sglCPU * sngY))
        g.DrawLine(penCPU, m_sngX + 10, sngY - (sglCPU * sngY), m_sngX + 10, sngY)

        'scaled to the machine's physical memory
        g.DrawLine(penMem, m_sngX, sngY - (sglMem / m_sngMemKB) * sngY, _
                   m_sngX + 10, sngY - (sglMem / m_sngMemKB) * sngY)
        'scaled to the most processes seen
        m_sngMaxProcs = Math.Max(m_sngMaxProcs, sglProc)
        g.DrawLine(penProcs, m_sngX, sngY - (sglProc / m_sngMaxProcs) * sngY, m_sngX + 10, sngY - (sglProc / m_sngMaxProcs) * sngY)

        ' Each tick moves 10 px right.
        m_sngX += 10

        '----------------------------------------------
    End Sub

End Class
