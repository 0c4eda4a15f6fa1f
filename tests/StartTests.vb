<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub RunOpensForm1WithItsTitle()
        Dim shown As Form = Nothing
        Dim closer As New Timer With {.Interval = 500}
        AddHandler closer.Tick, Sub()
                                    If Application.OpenForms.Count = 0 Then Return
                                    closer.Stop()
                                    shown = Application.OpenForms(0)
                                    shown.Close()
                                End Sub
        closer.Start()
        Call New Global.GraphDemo.My.MyApplication().Run(New String() {})
        Assert.IsType(Of Global.GraphDemo.Form1)(shown)
        Assert.Equal("Recursos do Sistema : Gráfico", shown.Text)
    End Sub
End Class
