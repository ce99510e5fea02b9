''' <summary>clsGTA_Carcols: the same file without the forms.</summary>
Public Class CarcolsClassTests
    <Fact>
    Public Sub LoadEditSaveElsewhereAndLoadBack()
        Dim c As New clsGTA_Carcols With {.cc_InPutFileName = TempFile(Sample)}
        Assert.True(c.LoadFile())
        Assert.Equal(4, c.col.Length)
        Assert.Equal("delta", c.CarInfo4(1).CarName)
        Assert.Equal("sa", c.FileFormat)

        ' Slot values are forced into the palette's 0 to 3, so 9 reads back as 3 and -2 as 0. The
        ' odd trailing 1 forms no pair and is dropped, so alpha is left with one pair.
        c.C2Replace(0, {"alpha", "9", "-2", "1"})
        ' Appends the pair 2,3 after beta's existing 1,1.
        c.C2Add(1, {"", "2", "3"})
        ' 99 is capped at 3, the last palette index, so gamma reads back as 1,2,3,3.
        c.C4Replace(0, {"", "1", "2", "3", "99"})
        ' -5 becomes 0, and the fifth value, 3, has no group and is dropped, so delta gains a
        ' third group, 0,0,1,2.
        c.C4Add(1, {"", "-5", "0", "1", "2", "3"})
        Dim target = IO.Path.GetTempFileName()
        c.cc_OutPutFileName = target
        Assert.True(c.SaveFileNew())
        ' After a save, the output name becomes the input name, so a later LoadFile on c reads the
        ' saved copy.
        Assert.Equal(target, c.cc_InPutFileName)

        Dim d As New clsGTA_Carcols With {.cc_InPutFileName = target}
        Assert.True(d.LoadFile())
        ' Palette entry 3, green, survives the save and reload unchanged.
        Assert.Equal(0, d.col(3).R)
        Assert.Equal(255, d.col(3).G)
        Assert.Single(d.CarInfo(0).CarColors)
        Assert.Equal({3, 0}, {d.CarInfo(0).CarColors(0).Col1, d.CarInfo(0).CarColors(0).Col2})
        Assert.Equal({1, 1, 2, 3}, {d.CarInfo(1).CarColors(0).Col1, d.CarInfo(1).CarColors(0).Col2, d.CarInfo(1).CarColors(1).Col1, d.CarInfo(1).CarColors(1).Col2})
        Assert.Equal({1, 2, 3, 3}, {d.CarInfo4(0).CarColors(0).Col1, d.CarInfo4(0).CarColors(0).Col2, d.CarInfo4(0).CarColors(0).Col3, d.CarInfo4(0).CarColors(0).Col4})
        Assert.Equal(3, d.CarInfo4(1).CarColors.Length)
        Assert.Equal({0, 0, 1, 2}, {d.CarInfo4(1).CarColors(2).Col1, d.CarInfo4(1).CarColors(2).Col2, d.CarInfo4(1).CarColors(2).Col3, d.CarInfo4(1).CarColors(2).Col4})
    End Sub

    ''' <summary>A missing file or a colour over 255 fails; without car4 none is saved.</summary>
    <Fact>
    Public Sub LoadFailuresAndSaveWithoutCar4()
        Assert.False(New clsGTA_Carcols With {.cc_InPutFileName = "/nonexistent/carcols.dat"}.LoadFile())
        Dim bad = TempFile(Dat("col", "1,2,300", "end"))
        Assert.False(New clsGTA_Carcols With {.cc_InPutFileName = bad}.LoadFile())
        ' The failed load has closed the file, so it can be written.
        IO.File.WriteAllText(bad, "")

        Dim c As New clsGTA_Carcols With {.cc_InPutFileName = TempFile(Dat("col", "1,2,3", "end", "car", "a, 0,0", "end"))}
        Assert.True(c.LoadFile())
        c.cc_OutPutFileName = IO.Path.GetTempFileName()
        Assert.True(c.SaveFileNew())
        Assert.DoesNotContain("car4", IO.File.ReadAllText(c.cc_OutPutFileName))
        ' The two-colour line is written back in the same "name, a,b" form it was read in.
        Assert.Contains("a, 0,0", IO.File.ReadAllText(c.cc_OutPutFileName))
    End Sub
End Class
