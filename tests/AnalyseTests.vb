''' <summary>
''' Drives frmAnalyse, opened from the palette list's pop-up menu, through its three tools: merging
''' equal colours, merging similar colours and removing unused ones. Each test loads a small carcols
''' text and presses one button under Answer, which records each modal dialog's title and text and
''' answers the dialogs in turn. It then checks the palette, the lists and every vehicle's slots.
''' When a palette entry is removed, the slots that pointed at it move to the kept entry. Each later
''' index drops by the number of entries removed before it.
''' </summary>
Public Class AnalyseTests
    ''' <summary>The R,G,B of every colour slot of every vehicle, in order.</summary>
    Private Function SlotColours(ByVal f As frmMain) As List(Of String)
        Dim l As New List(Of String)
        ' Compares colours by value, so a slot moved from red 2 to its twin, red 0, still yields
        ' 255,0,0 and the before and after lists stay equal.
        Dim add = Sub(i As Integer) l.Add(f.col(i).R & "," & f.col(i).G & "," & f.col(i).B)
        For Each car In f.CarInfo
            For Each c In car.CarColors
                add(c.Col1) : add(c.Col2)
            Next
        Next
        For Each car In f.CarInfo4
            For Each c In car.CarColors
                add(c.Col1) : add(c.Col2) : add(c.Col3) : add(c.Col4)
            Next
        Next
        Return l
    End Function

    Private Function OpenAnalyse(ByVal f As frmMain) As frmAnalyse
        ' Entry 5 of ListView1's right-click menu opens frmAnalyse; OpenMain cleared the default
        ' instance, so a fresh form comes back.
        MenuClick(f, "ListView1_MouseClick", 5)
        Return Global.Carcols_Viewer.My.MyProject.Forms.frmAnalyse
    End Function

    ''' <summary>Matches (Button1): palette 0 red, 1 blue, 2 red, 3 green, with colour 3 selected.</summary>
    <Fact>
    Public Sub MatchesAreMergedAndEveryVehicleKeepsItsColours()
        Dim f = OpenMain(Sample)
        f.ListView1.Items(3).Selected = True
        Dim before = SlotColours(f)
        Dim a = OpenAnalyse(f)
        Assert.True(a.Visible)
        ' The first dialog reports that 0 and 2 match; answering Yes to the second applies the
        ' merge.
        Dim seen = Answer(AddressOf a.Button1.PerformClick, Reply(DialogResult.OK), Reply(DialogResult.Yes))
        Assert.Contains("0 :2", seen(0))
        Assert.Equal(3, f.col.Length)
        Assert.Equal(3, f.ListView1.Items.Count)
        Assert.Equal(3, f.ComboBox4.Items.Count)
        Assert.Equal(2, f.CarInfo(0).CarColors(0).Col1)
        ' gamma was 0,1,2,3: its red 2 now points at the kept red 0, and green 3 moves down to 2.
        Assert.Equal({0, 1, 0, 2}, {f.CarInfo4(0).CarColors(0).Col1, f.CarInfo4(0).CarColors(0).Col2, f.CarInfo4(0).CarColors(0).Col3, f.CarInfo4(0).CarColors(0).Col4})
        Assert.Equal(before, SlotColours(f))
        Assert.Equal("2", f.ListView2.Items(0).SubItems(2).Text)
        a.Close()
    End Sub

    ''' <summary>Similar colours (Button2, tolerance 5): 2 joins 0; 4, near 2 but not 0, stays.</summary>
    <Fact>
    Public Sub SimilarColoursAreMergedAndEveryVehicleKeepsItsColours()
        Dim f = OpenMain(Dat("col", "100,50,20", "0,0,255", "104,50,20", "0,255,0", "108,50,20", "end",
                             "car", "a, 3,4, 2,1", "end", "car4", "b, 4,3,2,1", "end"))
        Dim a = OpenAnalyse(f)
        ' Answering No to the confirmation leaves all five entries, so only the report is checked
        ' here.
        Dim seen = Answer(AddressOf a.Button2.PerformClick, Reply(DialogResult.OK), Reply(DialogResult.No))
        Assert.EndsWith(vbNewLine & "0 :2 ", seen(0))
        Assert.Equal(5, f.col.Length)
        Answer(AddressOf a.Button2.PerformClick, Reply(DialogResult.OK), Reply(DialogResult.Yes))
        ' Entry 2 (R 104) is gone; 108 stays because it is 8 from the kept 100, even though it is
        ' only 4 from the removed 104.
        Assert.Equal({100, 0, 0, 108}, f.col.Select(Function(c) CInt(c.R)))
        Assert.Equal({2, 3, 0, 1}, {f.CarInfo(0).CarColors(0).Col1, f.CarInfo(0).CarColors(0).Col2, f.CarInfo(0).CarColors(1).Col1, f.CarInfo(0).CarColors(1).Col2})
        Assert.Equal({3, 2, 0, 1}, {f.CarInfo4(0).CarColors(0).Col1, f.CarInfo4(0).CarColors(0).Col2, f.CarInfo4(0).CarColors(0).Col3, f.CarInfo4(0).CarColors(0).Col4})
        a.Close()
    End Sub

    ''' <summary>
    ''' Unused colours (Button3): 1 and 3 are unused; a slot on 9, outside the palette, stays.
    ''' With none unused, it says so and changes nothing.
    ''' </summary>
    <Fact>
    Public Sub UnusedColoursAreFoundAndRemoved()
        Dim f = OpenMain(Dat("col", "255,0,0", "1,1,1", "0,0,255", "2,2,2", "0,255,0", "end",
                             "car", "a, 4,2, 0,9", "end", "car4", "b, 0,2,4,0", "end"))
        Dim a = OpenAnalyse(f)
        Dim seen = Answer(AddressOf a.Button3.PerformClick, Reply(DialogResult.OK), Reply(DialogResult.Yes))
        Assert.Contains("1 3", seen(0))
        Assert.Equal(3, f.col.Length)
        Assert.Equal(3, f.ListView1.Items.Count)
        Assert.Equal({255, 0, 0}, {f.col(0).R, f.col(1).R, f.col(2).R})
        ' car a was 4,2, 0,9: 4 drops past two removed entries to 2, 2 drops to 1, and 9 stays as
        ' it is.
        Assert.Equal({2, 1, 0, 9}, {f.CarInfo(0).CarColors(0).Col1, f.CarInfo(0).CarColors(0).Col2, f.CarInfo(0).CarColors(1).Col1, f.CarInfo(0).CarColors(1).Col2})
        Assert.Equal({0, 1, 2, 0}, {f.CarInfo4(0).CarColors(0).Col1, f.CarInfo4(0).CarColors(0).Col2, f.CarInfo4(0).CarColors(0).Col3, f.CarInfo4(0).CarColors(0).Col4})

        ' Only one answer is given, so this run must open a single message and no confirmation.
        seen = Answer(AddressOf a.Button3.PerformClick, Reply(DialogResult.OK))
        Assert.Equal("Оптимизация|Неиспользуемых цветов не найдено!", seen(0))
        Assert.Equal(3, f.col.Length)
        a.Close()
    End Sub
End Class
