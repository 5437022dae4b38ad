<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub StartBuildsAndRegistersEveryObject()
        BuildForms()
        Assert.False(RunProj.isINITIALIZATED)
        Assert.Same(Окно10Кнопка10.MyObj, RunProj.GetObjFromUniqName("Окно1.Кнопка1"))
        Assert.True(Окно10Время_Текущее0.Enabled)
    End Sub
End Class
