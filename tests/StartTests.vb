''' <summary>
''' Checks the program's start and a first attribute. Ui.Start records the first dialog, window
''' title and tree once per run, and the start test reads those records. The attribute test begins
''' from a new project and checks the grid, relevance ID and values.
''' </summary>
<Collection("ONE")>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheLicenceDialogThenANewLiteProject()
        Ui.Start()
        Assert.Equal("frmLicense", Ui.StartDialog)
        Assert.Equal("Unbenannt 1.qon", Ui.StartTitle)
        Assert.Equal({"Unbenannt 1.qon", "Attribute und Werte", "Regelwerk Aktionen"}, Ui.StartTree)
        Assert.True(ONELicense.LiteMode)
    End Sub

    <Fact>
    Public Sub AttributeWithValuesAppearsInGridsAndTree()
        Ui.NewProject()
        Ui.AddAttribute("Farbe", "Sequentiell", "rot", "grün")
        Assert.Equal("Farbe", Ui.Cell("DataGridViewAttributes", 0, 0))
        Assert.Equal(1, gcAttributes(0).RelevanceID)
        Assert.Equal({"rot", "grün"}, gcAttributes(0).myValue.Select(Function(v) v.ValueName).ToArray())
    End Sub
End Class
