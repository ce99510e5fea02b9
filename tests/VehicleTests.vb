''' <summary>Two- and four-colour vehicles and their colour combinations, on frmMain.</summary>
Public Class VehicleTests
    Private Function Pairs(ByVal car As frmMain.Cars) As String
        Return String.Join(" ", car.CarColors.Select(Function(c) c.Col1 & "," & c.Col2))
    End Function

    Private Function Groups(ByVal car As frmMain.Cars4) As String
        Return String.Join(" ", car.CarColors.Select(Function(c) c.Col1 & "," & c.Col2 & "," & c.Col3 & "," & c.Col4))
    End Function

    Private Function Names(ByVal list As ListView) As String
        Return String.Join(" ", list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & ":" & i.SubItems(1).Text))
    End Function

    ''' <summary>frmAdd: its combos list the palette, OK appends the vehicle to the list and the array.</summary>
    <Fact>
    Public Sub AddVehiclesThroughFrmAdd()
        Dim f = OpenMain(Sample)
        Dim a As frmAdd = GetPrivate(f, "fAdd")
        f.Button8.PerformClick()
        Assert.True(a.Visible)
        Assert.False(f.Enabled)
        Assert.Equal(4, a.ComboBox1.Items.Count)
        Assert.False(a.ComboBox3.Enabled)
        a.TextBox1.Text = "Omega"
        a.ComboBox1.SelectedIndex = 3 : a.ComboBox2.SelectedIndex = 1
        a.cmdOk.PerformClick()
        Assert.True(f.Enabled)
        Assert.False(a.Visible)
        Assert.Equal("1:alpha 2:beta 3:Omega", Names(f.List2))
        Assert.Equal("Omega", f.CarInfo(2).CarName)
        Assert.Equal("3,1", Pairs(f.CarInfo(2)))

        f.Button10.PerformClick()
        Assert.True(a.ComboBox3.Enabled)
        a.TextBox1.Text = "alpha"
        a.ComboBox1.SelectedIndex = 1 : a.ComboBox2.SelectedIndex = 2 : a.ComboBox3.SelectedIndex = 3 : a.ComboBox4.SelectedIndex = 0
        a.cmdOk.PerformClick()
        Assert.Equal("1:gamma 2:delta 3:alpha", Names(f.ListView3))
        Assert.Equal("1,2,3,0", Groups(f.CarInfo4(2)))
    End Sub

    ''' <summary>Once the dialog is closed as its close box does, "Добавить" opens it again and it adds.</summary>
    <Fact>
    Public Sub FrmAddOpensAgainAfterItsCloseBox()
        Dim f = OpenMain(Sample)
        f.Button8.PerformClick()
        CType(GetPrivate(f, "fAdd"), frmAdd).Close()
        Assert.True(f.Enabled)
        f.Button8.PerformClick()
        Dim a As frmAdd = GetPrivate(f, "fAdd")
        Assert.True(a.Visible)
        a.TextBox1.Text = "Omega"
        a.cmdOk.PerformClick()
        Assert.Equal("1:alpha 2:beta 3:Omega", Names(f.List2))
    End Sub

    ''' <summary>
    ''' A name that is empty, starts with a digit or is in use (any case) among vehicles of its kind
    ''' is refused; Cancel adds nothing.
    ''' </summary>
    <Fact>
    Public Sub FrmAddRefusesBadNames()
        Dim f = OpenMain(Sample)
        Dim a As frmAdd = GetPrivate(f, "fAdd")
        f.Button10.PerformClick()
        Dim seen As New List(Of String)
        For Each bad In {"", "4x4", "GAMMA"}
            a.TextBox1.Text = bad
            seen.AddRange(Answer(AddressOf a.cmdOk.PerformClick, Reply(DialogResult.OK)))
        Next
        Assert.Equal({"Необходимо ввести название!", "Название должно начинаться с буквы!", "Такое название уже использовано!"},
                     seen.Select(Function(t) t.Split("|")(1)))
        a.cmdCancel.PerformClick()
        Assert.True(f.Enabled)
        Assert.Equal(2, f.CarInfo4.Length)
        Assert.Equal(2, f.ListView3.Items.Count)

        f.Button8.PerformClick()
        a.TextBox1.Text = "Beta"
        Assert.Contains("уже использовано", Answer(AddressOf a.cmdOk.PerformClick, Reply(DialogResult.OK))(0))
        a.cmdCancel.PerformClick()
        Assert.Equal(2, f.CarInfo.Length)
    End Sub

    ''' <summary>Deleting the selected vehicle renumbers the list and shows the new first one; the last one stays.</summary>
    <Fact>
    Public Sub DeleteVehicles()
        Dim f = OpenMain(Sample)
        f.List2.Items(0).Selected = True
        f.Button7.PerformClick()
        Assert.Equal("1:beta", Names(f.List2))
        Assert.Equal("beta", f.CarInfo(0).CarName)
        Assert.Equal("1", f.ListView2.Items(0).SubItems(2).Text)
        Assert.Contains("единственный", Answer(AddressOf f.Button7.PerformClick, Reply(DialogResult.OK))(0))
        Assert.Single(f.CarInfo)

        f.ListView3.Items(0).Selected = True
        f.Button9.PerformClick()
        Assert.Equal("1:delta", Names(f.ListView3))
        Assert.Equal("delta", f.CarInfo4(0).CarName)
        Assert.Equal(2, f.ListView2.Items.Count)
        Assert.Contains("единственный", Answer(AddressOf f.Button9.PerformClick, Reply(DialogResult.OK))(0))
        Assert.Single(f.CarInfo4)
    End Sub

    ''' <summary>
    ''' PopUp2 through frmText: a line without a name changes the shown vehicle, with indices
    ''' clamped to the palette; a name in use changes that vehicle; a new name adds one. Several
    ''' lines: a named line replaces or adds, the nameless lines after it add to it, # lines are
    ''' skipped. A lone value after the last full pair is dropped.
    ''' </summary>
    <Fact>
    Public Sub TwoColourVehiclesByText()
        Dim f = OpenMain(Sample)
        Dim seen = Answer(Sub() f.PopUp2(1), Reply(DialogResult.OK))
        Assert.Contains("alpha, 3,1, 0,2", seen(0))
        Answer(Sub() f.PopUp2(2), Typed(", 9,-1, 2"))
        Assert.Equal("3,0", Pairs(f.CarInfo(0)))
        Answer(Sub() f.PopUp2(2), Typed("beta, 2,3"), Reply(DialogResult.Yes))
        Assert.Equal("2,3", Pairs(f.CarInfo(1)))
        Assert.Equal("3,0", Pairs(f.CarInfo(0)))
        Answer(Sub() f.PopUp2(2), Typed("omega, 0,1"), Reply(DialogResult.Yes))
        Assert.Equal("1:alpha 2:beta 3:omega", Names(f.List2))
        Assert.Equal("0,1", Pairs(f.CarInfo(2)))

        Answer(Sub() f.PopUp2(3), Typed("beta, 1,1" & vbLf & ", 2,2, 1" & vbLf & "# note" & vbLf & "zeta, 3,3"))
        Assert.Equal("1,1 2,2", Pairs(f.CarInfo(1)))
        Assert.Equal("4:zeta", Names(f.List2).Split(" ")(3))
        Assert.Equal("3,3", Pairs(f.CarInfo(3)))
    End Sub

    ''' <summary>The same for PopUp3; values after the last full group of four are dropped.</summary>
    <Fact>
    Public Sub FourColourVehiclesByText()
        Dim f = OpenMain(Sample)
        f.ListView3.Items(0).Selected = True
        Dim seen = Answer(Sub() f.PopUp3(1), Reply(DialogResult.OK))
        Assert.Contains("gamma, 0,1,2,3", seen(0))
        Answer(Sub() f.PopUp3(2), Typed(", 9,-1,2,2, 1,2"))
        Assert.Equal("3,0,2,2", Groups(f.CarInfo4(0)))
        Answer(Sub() f.PopUp3(2), Typed("delta, 1,1,1,1"), Reply(DialogResult.Yes))
        Assert.Equal("1,1,1,1", Groups(f.CarInfo4(1)))
        Answer(Sub() f.PopUp3(2), Typed("omega, 0,1,2,3"), Reply(DialogResult.Yes))
        Assert.Equal("1:gamma 2:delta 3:omega", Names(f.ListView3))

        Answer(Sub() f.PopUp3(3), Typed("delta, 2,2,2,2" & vbLf & ", 3,3,3,3, 1" & vbLf & "zeta, 0,0,0,0"))
        Assert.Equal("2,2,2,2 3,3,3,3", Groups(f.CarInfo4(1)))
        Assert.Equal("zeta", f.CarInfo4(3).CarName)
    End Sub

    ''' <summary>Add, replace and delete a combination of a two- and a four-colour vehicle; the last one stays.</summary>
    <Fact>
    Public Sub Combinations()
        Dim f = OpenMain(Sample)
        f.ComboBox1.SelectedIndex = 2 : f.ComboBox2.SelectedIndex = 3
        f.Button3.PerformClick()
        Assert.Equal("3,1 0,2 2,3", Pairs(f.CarInfo(0)))
        Assert.Equal(3, f.ListView2.Items.Count)
        f.ComboBox1.SelectedIndex = 1 : f.ComboBox2.SelectedIndex = 1
        f.Button4.PerformClick()
        Assert.Equal("1,1 0,2 2,3", Pairs(f.CarInfo(0)))
        Assert.Equal("1", f.ListView2.Items(0).SubItems(4).Text)
        f.Button6.PerformClick()
        Assert.Equal("0,2 2,3", Pairs(f.CarInfo(0)))
        Assert.Equal(2, f.ListView2.Items.Count)

        f.ListView3.Items(0).Selected = True
        f.ComboBox1.SelectedIndex = 3 : f.ComboBox2.SelectedIndex = 2 : f.ComboBox3.SelectedIndex = 1 : f.ComboBox4.SelectedIndex = 0
        f.Button3.PerformClick()
        Assert.Equal("0,1,2,3 3,2,1,0", Groups(f.CarInfo4(0)))
        f.ListView2.Items(1).Selected = True
        f.ComboBox4.SelectedIndex = 3
        f.Button4.PerformClick()
        Assert.Equal("0,1,2,3 3,2,1,3", Groups(f.CarInfo4(0)))
        f.Button6.PerformClick()
        Assert.Equal("0,1,2,3", Groups(f.CarInfo4(0)))
        Assert.Contains("единственный", Answer(AddressOf f.Button6.PerformClick, Reply(DialogResult.OK))(0))
        Assert.Equal(1, f.ListView2.Items.Count)
    End Sub
End Class
