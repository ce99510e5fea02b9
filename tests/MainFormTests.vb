Public Class MainFormTests
    <Fact>
    Public Sub LoadFileFillsPaletteVehiclesAndCombinations()
        Dim loaded As Boolean
        Dim f = OpenMain(Sample, loaded)
        Assert.True(loaded)
        Assert.Equal(4, f.col.Length)
        Assert.Equal(4, f.ListView1.Items.Count)
        Assert.Equal({"alpha", "beta"}, {f.List2.Items(0).SubItems(1).Text, f.List2.Items(1).SubItems(1).Text})
        Assert.Equal(2, f.ListView3.Items.Count)
        Assert.Equal(4, f.ComboBox1.Items.Count)
        Assert.Equal(2, f.ListView2.Items.Count)
        Assert.Equal("3", f.ListView2.Items(0).SubItems(2).Text)
        Assert.Equal("sa", f.FileFormat)
    End Sub

    <Fact>
    Public Sub LoadFileRefusesAColourValueOver255()
        Dim loaded As Boolean = True
        OpenMain("col" & vbCrLf & "300,0,0" & vbCrLf & "end" & vbCrLf & "car" & vbCrLf & "a, 0,0" & vbCrLf & "end", loaded)
        Assert.False(loaded)
    End Sub
End Class
