Imports System.Drawing

''' <summary>Opening, saving and exporting a file, and editing the palette, on frmMain.</summary>
Public Class MainFormTests
    ''' <summary>The palette, the vehicles and their colours as one text.</summary>
    Private Function Describe(ByVal f As frmMain) As String
        Dim s As String = f.FileFormat & ";"
        For Each c In f.col
            s &= c.R & "," & c.G & "," & c.B & ";"
        Next
        For Each car In f.CarInfo
            s &= car.CarName
            For Each c In car.CarColors
                s &= " " & c.Col1 & "," & c.Col2
            Next
            s &= ";"
        Next
        For Each car In f.CarInfo4
            s &= car.CarName
            For Each c In car.CarColors
                s &= " " & c.Col1 & "," & c.Col2 & "," & c.Col3 & "," & c.Col4
            Next
            s &= ";"
        Next
        Return s
    End Function

    Private Function Rgb(ByVal c As frmMain.Colors) As Integer()
        Return {c.R, c.G, c.B}
    End Function

    <Fact>
    Public Sub LoadFileFillsPaletteVehiclesAndCombinations()
        Dim loaded As Boolean
        Dim f = OpenMain(Sample, loaded)
        Assert.True(loaded)
        Assert.Equal("sa;255,0,0;0,0,255;255,0,0;0,255,0;alpha 3,1 0,2;beta 1,1;gamma 0,1,2,3;delta 3,3,3,3 1,1,1,1;", Describe(f))
        Assert.Equal(4, f.ListView1.Items.Count)
        Assert.Equal({"alpha", "beta"}, {f.List2.Items(0).SubItems(1).Text, f.List2.Items(1).SubItems(1).Text})
        Assert.Equal(2, f.ListView3.Items.Count)
        Assert.Equal(4, f.ComboBox1.Items.Count)
        Assert.Equal(2, f.ListView2.Items.Count)
        Assert.Equal("3", f.ListView2.Items(0).SubItems(2).Text)
        Assert.Equal(3, f.ComboBox1.SelectedIndex)
    End Sub

    ''' <summary>Each colour combo lists exactly the palette, and its last entry can be chosen.</summary>
    Private Sub AssertCombosFollowPalette(ByVal f As frmMain)
        For Each c In {f.ComboBox1, f.ComboBox2, f.ComboBox3, f.ComboBox4}
            Assert.Equal(f.col.Length, c.Items.Count)
            c.SelectedIndex = c.Items.Count - 1
        Next
    End Sub

    ''' <summary>A smaller file loads over a larger one while rows past its lists are selected.</summary>
    <Fact>
    Public Sub SmallerFileLoadsOverALargerOne()
        Dim f = OpenMain(Sample)
        f.ListView1.Items(3).Selected = True
        f.List2.Items(1).Selected = True
        SetPrivate(f, "File", TempFile(Dat("col", "1,2,3", "4,5,6", "end", "car", "a, 0,1", "end")))
        Assert.True(CallPrivate(f, "LoadFile"))
        AssertCombosFollowPalette(f)
    End Sub

    <Fact>
    Public Sub LoadFileRefusesAColourValueOver255()
        Dim loaded As Boolean = True
        Dim f = OpenMain(Dat("col", "300,0,0", "end", "car", "a, 0,0", "end"), loaded)
        Assert.False(loaded)
        ' The failed load has closed the file, so it can be written.
        IO.File.WriteAllText(GetPrivate(f, "File"), Sample)
    End Sub

    ''' <summary>Save as (SaveFileNew to a new path), then Save and a new load use that path.</summary>
    <Fact>
    Public Sub SavedFileLoadsBackAndLaterSavesAndLoadsUseTheNewPath()
        Dim f = OpenMain(Sample)
        Dim first As String = GetPrivate(f, "File")
        Dim before = Describe(f)
        Dim target = IO.Path.GetTempFileName()
        SetPrivate(f, "NewFile", target)
        Assert.True(CallPrivate(f, "SaveFileNew"))
        Assert.True(CallPrivate(f, "LoadFile"))
        Assert.Equal(before, Describe(f))

        f.col(0).R = 7
        CallPrivate(f, "tmSave_Click", Nothing, EventArgs.Empty)
        Assert.Equal(Sample, IO.File.ReadAllText(first))
        Assert.True(CallPrivate(f, "LoadFile"))
        Assert.Equal(7, f.col(0).R)
    End Sub

    <Fact>
    Public Sub Car4SectionIsSavedOnlyWhenTheLoadedFileHadOne()
        Dim f = OpenMain(Dat("col", "1,2,3", "end", "car", "a, 0,0", "end"))
        Dim target = IO.Path.GetTempFileName()
        SetPrivate(f, "NewFile", target)
        CallPrivate(f, "SaveFileNew")
        Assert.DoesNotContain("car4", IO.File.ReadAllText(target))
        Assert.Contains("1,2,3", IO.File.ReadAllText(target))
    End Sub

    <Fact>
    Public Sub ExportGivesThreeBytesAColourInBgrOrder()
        Dim f = OpenMain(Sample)
        Assert.Equal(New Byte() {0, 0, 255, 255, 0, 0, 0, 0, 255, 0, 255, 0}, f.ColorsConvert())
    End Sub

    <Fact>
    Public Sub ReplaceAndAddColourFromThePickers()
        Dim f = OpenMain(Sample)
        f.ListView1.Items(1).Selected = True
        f.lr1.SelectedIndex = 10 : f.lg1.SelectedIndex = 20 : f.lb1.SelectedIndex = 30
        f.Button1.PerformClick()
        Assert.Equal({10, 20, 30}, Rgb(f.col(1)))
        Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb(), f.ListView1.Items(1).SubItems(1).BackColor.ToArgb())

        f.Button2.PerformClick()
        Assert.Equal(5, f.col.Length)
        Assert.Equal({10, 20, 30}, Rgb(f.col(4)))
        Assert.Equal(5, f.ListView1.Items.Count)
        AssertCombosFollowPalette(f)

        ' Deleting another colour, with "No", takes the last entry off every combo.
        f.ListView1.Items(1).Selected = True
        Answer(Sub() f.PopUp1(4), Reply(DialogResult.No))
        AssertCombosFollowPalette(f)
    End Sub

    ''' <summary>Deleting colour 1 with "Yes" and colour 2 chosen: 2 and 3 move down to 1 and 2.</summary>
    <Fact>
    Public Sub DeleteColourMovesLaterColoursAndSlotsDown()
        Dim f = OpenMain(Sample)
        f.ListView1.Items(1).Selected = True
        Dim seen = Answer(Sub() f.PopUp1(4), Reply(DialogResult.Yes), Typed("2"))
        Assert.Equal("Удаление", seen(0).Split("|")(0))
        Assert.Equal("sa;255,0,0;255,0,0;0,255,0;alpha 2,1 0,1;beta 1,1;gamma 0,1,1,2;delta 2,2,2,2 1,1,1,1;", Describe(f))
        Assert.Equal(3, f.ListView1.Items.Count)
        Assert.Equal(3, f.ComboBox1.Items.Count)

        ' "No" puts colour 0 on the slots of the deleted colour.
        f.ListView1.Items(1).Selected = True
        Answer(Sub() f.PopUp1(4), Reply(DialogResult.No))
        Assert.Equal("alpha 1,0 0,0", Describe(f).Split(";")(3))

        ' Cancel, at the two-colour or the four-colour prompt, leaves every slot as it was.
        f = OpenMain(Dat("col", "1,1,1", "2,2,2", "3,3,3", "4,4,4", "end", "car", "a, 3,0, 1,1", "end", "car4", "b, 3,3,3,3, 2,2,2,2", "end"))
        Dim before = Describe(f)
        For Each colour In {1, 2}
            f.ListView1.Items(colour).Selected = True
            Answer(Sub() f.PopUp1(4), Reply(DialogResult.Cancel))
            Assert.Equal(before, Describe(f))
        Next
    End Sub

    <Fact>
    Public Sub DeletingTheOnlyColourIsRefused()
        Dim f = OpenMain(Dat("col", "1,2,3", "end", "car", "a, 0,0", "end"))
        Dim seen = Answer(Sub() f.PopUp1(4), Reply(DialogResult.OK))
        Assert.Contains("единственный", seen(0))
        Assert.Single(f.col)
    End Sub

    ''' <summary>
    ''' Show (through the palette menu), replace and add colours through frmText: values over 255 are capped, missing values
    ''' read as 0, each line adds a colour, and a blank result leaves the colour.
    ''' </summary>
    <Fact>
    Public Sub ShowReplaceAndAddColoursByText()
        Dim f = OpenMain(Sample)
        f.ListView1.Items(1).Selected = True
        Dim seen = Answer(Sub() MenuClick(f, "ListView1_MouseClick", 1), Reply(DialogResult.OK))
        Assert.StartsWith("Просмотр|", seen(0))
        Assert.Contains("|0,0,255", seen(0))

        Dim letter As Boolean
        Answer(Sub() f.PopUp1(2), Sub(d)
                                      Dim e As New KeyPressEventArgs("x"c)
                                      CallPrivate(d, "TextBox1_KeyPress", d, e)
                                      letter = Not e.Handled
                                      Typed("300,7")(d)
                                  End Sub)
        Assert.False(letter)
        Assert.Equal({255, 7, 0}, Rgb(f.col(1)))
        Assert.Equal("", Global.Carcols_Viewer.My.MyProject.Forms.frmText.Lett)

        Answer(Sub() f.PopUp1(3), Typed("1,2,3" & vbLf & vbLf & "400"))
        Assert.Equal(6, f.col.Length)
        Assert.Equal({1, 2, 3}, Rgb(f.col(4)))
        Assert.Equal({255, 0, 0}, Rgb(f.col(5)))
        Assert.Equal(6, f.ListView1.Items.Count)
        Assert.Equal(6, f.ComboBox4.Items.Count)

        Answer(Sub() f.PopUp1(2), Reply(DialogResult.Cancel))
        Assert.Equal({255, 7, 0}, Rgb(f.col(1)))
    End Sub

    ''' <summary>The _debug_ menu: the file's text, and the command-line pieces that Load read.</summary>
    <Fact>
    Public Sub DebugMenuShowsFileTextAndCommandLineKeys()
        Dim f = OpenMain(Sample)
        Dim seen = Answer(Sub() CallPrivate(f, "outprintToolStripMenuItem_Click", Nothing, EventArgs.Empty), Reply(DialogResult.OK))
        Assert.Contains("car4" & vbCrLf & "gamma, 0,1,2,3" & vbCrLf & "delta, 3,3,3,3, 1,1,1,1", seen(0))
        Dim keys As String = ""
        Answer(Sub() CallPrivate(f, "ViewRunKeys_Click", Nothing, EventArgs.Empty),
               Sub(d)
                   keys = String.Join(";", CType(d, frmText).ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text))
                   d.DialogResult = DialogResult.OK
               End Sub)
        ' The test host's own arguments are one piece, which is no file.
        Assert.Equal("1 " & Trim(Command()), keys)
    End Sub
End Class
