<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PainelGrafico = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUsoCPU = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMemoria = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblProcessos = New System.Windows.Forms.Label()
        Me.PfcCPU = New System.Diagnostics.PerformanceCounter()
        Me.PfcMemoria = New System.Diagnostics.PerformanceCounter()
        Me.PfcProcessos = New System.Diagnostics.PerformanceCounter()
        Me.tmrClock = New System.Windows.Forms.Timer(Me.components)
        Me.txtCPU = New System.Windows.Forms.TextBox()
        Me.txtMemoria = New System.Windows.Forms.TextBox()
        Me.txtProcessos = New System.Windows.Forms.TextBox()
        CType(Me.PfcCPU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PfcMemoria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PfcProcessos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PainelGrafico
        '
        Me.PainelGrafico.AllowDrop = True
        Me.PainelGrafico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PainelGrafico.AutoScroll = True
        Me.PainelGrafico.AutoSize = True
        Me.PainelGrafico.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PainelGrafico.Location = New System.Drawing.Point(-2, -2)
        Me.PainelGrafico.Margin = New System.Windows.Forms.Padding(6)
        Me.PainelGrafico.Name = "PainelGrafico"
        Me.PainelGrafico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PainelGrafico.Size = New System.Drawing.Size(901, 296)
        Me.PainelGrafico.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(519, 309)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "CPU - Uso :"
        '
        'lblUsoCPU
        '
        Me.lblUsoCPU.AutoSize = True
        Me.lblUsoCPU.Location = New System.Drawing.Point(638, 309)
        Me.lblUsoCPU.Name = "lblUsoCPU"
        Me.lblUsoCPU.Size = New System.Drawing.Size(0, 24)
        Me.lblUsoCPU.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(519, 342)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Memória :"
        '
        'lblMemoria
        '
        Me.lblMemoria.AutoSize = True
        Me.lblMemoria.Location = New System.Drawing.Point(638, 342)
        Me.lblMemoria.Name = "lblMemoria"
        Me.lblMemoria.Size = New System.Drawing.Size(0, 24)
        Me.lblMemoria.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(519, 375)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Processos :"
        '
        'lblProcessos
        '
        Me.lblProcessos.AutoSize = True
        Me.lblProcessos.Location = New System.Drawing.Point(642, 375)
        Me.lblProcessos.Name = "lblProcessos"
        Me.lblProcessos.Size = New System.Drawing.Size(0, 24)
        Me.lblProcessos.TabIndex = 6
        '
        'PfcCPU
        '
        Me.PfcCPU.CategoryName = "Processor"
        Me.PfcCPU.CounterName = "% Processor Time"
        Me.PfcCPU.InstanceName = "_Total"
        '
        'PfcMemoria
        '
        Me.PfcMemoria.CategoryName = "Memory"
        Me.PfcMemoria.CounterName = "Committed Bytes"
        '
        'PfcProcessos
        '
        Me.PfcProcessos.CategoryName = "System"
        Me.PfcProcessos.CounterName = "Processes"
        '
        'tmrClock
        '
        Me.tmrClock.Enabled = True
        Me.tmrClock.Interval = 650
        '
        'txtCPU
        '
        Me.txtCPU.Enabled = False
        Me.txtCPU.Location = New System.Drawing.Point(489, 306)
        Me.txtCPU.Name = "txtCPU"
        Me.txtCPU.ReadOnly = True
        Me.txtCPU.Size = New System.Drawing.Size(24, 29)
        Me.txtCPU.TabIndex = 7
        '
        'txtMemoria
        '
        Me.txtMemoria.Enabled = False
        Me.txtMemoria.Location = New System.Drawing.Point(489, 339)
        Me.txtMemoria.Name = "txtMemoria"
        Me.txtMemoria.ReadOnly = True
        Me.txtMemoria.Size = New System.Drawing.Size(24, 29)
        Me.txtMemoria.TabIndex = 8
        '
        'txtProcessos
        '
        Me.txtProcessos.Enabled = False
        Me.txtProcessos.Location = New System.Drawing.Point(489, 372)
        Me.txtProcessos.Name = "txtProcessos"
        Me.txtProcessos.ReadOnly = True
        Me.txtProcessos.Size = New System.Drawing.Size(24, 29)
        Me.txtProcessos.TabIndex = 9
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(902, 418)
        Me.Controls.Add(Me.txtProcessos)
        Me.Controls.Add(Me.txtMemoria)
        Me.Controls.Add(Me.txtCPU)
        Me.Controls.Add(Me.lblProcessos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblMemoria)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblUsoCPU)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PainelGrafico)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recursos do Sistema : Gráfico"
        CType(Me.PfcCPU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PfcMemoria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PfcProcessos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PainelGrafico As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblUsoCPU As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMemoria As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblProcessos As System.Windows.Forms.Label
    Friend WithEvents PfcCPU As System.Diagnostics.PerformanceCounter
    Friend WithEvents PfcMemoria As System.Diagnostics.PerformanceCounter
    Friend WithEvents PfcProcessos As System.Diagnostics.PerformanceCounter
    Friend WithEvents tmrClock As System.Windows.Forms.Timer
    Friend WithEvents txtCPU As System.Windows.Forms.TextBox
    Friend WithEvents txtMemoria As System.Windows.Forms.TextBox
    Friend WithEvents txtProcessos As System.Windows.Forms.TextBox

End Class
