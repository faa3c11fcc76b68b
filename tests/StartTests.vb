<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub ManagerLoadFillsTheModelAndPortLists()
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        Application.DoEvents()
        Assert.Equal(12, form.ModelNumBox.Items.Count)
        Assert.Contains("TCP Client", form.ComPortList.Items.Cast(Of Object).Select(Function(i) i.ToString))
        form.Close()
    End Sub

End Class
