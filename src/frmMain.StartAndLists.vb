' Runs the main form's startup, file opening, and the lists that edit a colour palette and each
' car's colour combinations. At load, command-line arguments separated by "//" can open a file,
' show a debug menu or write a converted export, and each outcome is recorded in ComArr. The
' palette lives in col, two-colour car entries in CarInfo and four-colour ones in CarInfo4.
' ListView2.Tag (2 or 4) tells every handler which of the two ListView2 is showing. IND keeps the
' last highlighted row of each list so the next selection can clear it, and the combo boxes index
' straight into col.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim buf As String
        Dim arr() As String
        ' Flags for arguments already accepted: er(0) for debug, er(1) for a loaded file, er(2)
        ' for a finished export. A second occurrence of any of them is rejected instead of
        ' repeated.
        Dim er(2) As Integer
        Dim errPar, errDup As Integer
        LockAll()
        GroupBox2.Enabled = False
        ' Filling 0 to 255 in order makes each SelectedIndex equal to its channel value, so code
        ' elsewhere can set or read R, G and B through SelectedIndex directly.
        For i = 0 To 255
            lr1.Items.Add(i)
            lg1.Items.Add(i)
            lb1.Items.Add(i)
        Next

        tmSave.Enabled = False
        tmSaveAs.Enabled = False
        ' Example: the argument text "C:\a\carcols.dat // extrcs" splits into two pieces, a path
        ' and "extrcs". Each piece is trimmed and lower-cased before matching, so "DEBUG" also
        ' counts as debug.
        buf = Command()
        arr = Split(buf, "//")
        ' ComArr gets one row per piece. Column 0 is 1 when the piece was accepted and 0 when it
        ' was rejected, and column 1 keeps the trimmed original text.
        ReDim ComArr(UBound(arr), 1)
        For i = 0 To UBound(arr)
            buf = LCase(Trim(arr(i)))
            Select Case buf
                Case "debug"
                    ' A repeated debug is reported through errDup, not errPar, so it produces its
                    ' own warning after the loop.
                    If er(0) = 1 Then
                        errDup = 1
                        ComArr(i, 0) = 0
                        ComArr(i, 1) = Trim(arr(i))
                    Else
                        ComArr(i, 0) = 1
                        ComArr(i, 1) = Trim(arr(i))
                        If Trim(arr(i)) = "" Then GoTo NextItem
                        DebugToolStripMenuItem.Visible = True
                        er(0) = 1
                    End If
                Case "extrcs"
                    ' Rejected when Loaded is False or an export already ran. The output path is
                    ' Me.File plus ".sacs", so it uses whatever file an earlier argument loaded.
                    If er(2) = 1 Or Loaded = False Then
                        errPar = 1
                        ComArr(i, 0) = 0
                        ComArr(i, 1) = Trim(arr(i))
                    Else
                        Dim File2 As New FileStream(Me.File + ".sacs", FileMode.Create)
                        Dim Writer2 As New BinaryWriter(File2)
                        Writer2.Write(ColorsConvert())
                        File2.Close()
                        ' Setting this flag limits the export to one per launch, even if extrcs is
                        ' given twice.
                        er(2) = 1
                        ComArr(i, 0) = 1
                        ComArr(i, 1) = Trim(arr(i))
                    End If

                Case Else
                    ' Empty pieces, such as the one left after a trailing "//", are skipped
                    ' without a ComArr entry, so that row keeps its default values.
                    If Trim(arr(i)) = "" Then GoTo NextItem
                    ' MyTrim is given the double-quote character, so a quoted path is passed to
                    ' File.Exists in that form.
                    buf = MyTrim(arr(i), Chr(34))
                    If System.IO.File.Exists(buf) Then
                        ' Only the first existing file is loaded. Any later path counts as a bad
                        ' parameter, even if that file exists.
                        If er(1) = 1 Then
                            errPar = 1
                            ComArr(i, 0) = 0
                            ComArr(i, 1) = Trim(arr(i))
                        Else
                            ' Me.File must be set before LoadFile runs, and it stays set
                            ' afterwards, which is the path a later extrcs argument builds on.
                            Me.File = buf
                            If LoadFile() Then
                                UnLockAll()
                                tmSave.Enabled = True
                                tmSaveAs.Enabled = True
                                er(1) = 1
                                ComArr(i, 0) = 1
                                ComArr(i, 1) = Trim(arr(i))
                            Else
                                ' On a failed load, the lists, colour swatches and menu items go
                                ' back to the same locked state the form starts in, so no
                                ' half-loaded data can be edited or saved.
                                ListView1.Items.Clear()
                                ListView2.Items.Clear()
                                ListView3.Items.Clear()
                                List2.Items.Clear()
                                ComboBox1.Items.Clear()
                                ComboBox2.Items.Clear()
                                PictureBox1.BackColor = System.Drawing.Color.Transparent
                                PictureBox2.BackColor = System.Drawing.Color.Transparent
                                PictureBox3.BackColor = System.Drawing.Color.Transparent
                                PictureBox4.BackColor = System.Drawing.Color.Transparent
                                PictureBox5.BackColor = System.Drawing.Color.Transparent
                                LockAll()
                                GroupBox2.Enabled = False
                                tmSave.Enabled = False
                                tmSaveAs.Enabled = False
                                MsgBox("Произошла ошибка анализа файла", MsgBoxStyle.Critical, "Ошибка")
                                ComArr(i, 0) = 0
                                ComArr(i, 1) = Trim(arr(i))
                            End If
                        End If
                    Else
                        errPar = 1
                        ComArr(i, 0) = 0
                        ComArr(i, 1) = Trim(arr(i))
                    End If
            End Select
NextItem:
        Next
        If errPar = 1 Then  'при работе с файлом возникла ошибка
            MsgBox("Один или несколько параметров заданы неверно!", MsgBoxStyle.Exclamation, "Ошибка")
        End If
        If errDup = 1 Then  'команда 'debug' повторилась
            MsgBox("Один или несколько параметров повторяются!", MsgBoxStyle.Exclamation, "Ошибка")
        End If
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' The dialog opens on the swatch's current colour. Only OK copies the picked colour back
        ' to the swatch and the three channel lists, so Cancel leaves everything unchanged.
        Color.Color = PictureBox1.BackColor
        GC = Color.Color
        If Color.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox1.BackColor = Color.Color
            lr1.SelectedIndex = Color.Color.R
            lg1.SelectedIndex = Color.Color.G
            lb1.SelectedIndex = Color.Color.B
        End If
    End Sub
    Private Sub tmExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmExit.Click
        End
    End Sub
    Private Sub tmOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmOpen.Click
        ' With Resume Next, an error in any line below is skipped and the next line runs, so a
        ' failure partway through can leave the form partly updated.
        On Error Resume Next
        Dim File As String
        Open.FileName = "carcols.dat"
        Open.Filter = "Файл carcols.dat|*.dat"
        If Open.ShowDialog = Windows.Forms.DialogResult.OK Then
            File = Open.FileName
            ' A successful load unlocks editing and saving. A failed load performs the same reset
            ' as a failed startup argument.
            If File <> "" And System.IO.File.Exists(File) Then
                Me.File = File
                If LoadFile() Then
                    UnLockAll()
                    tmSave.Enabled = True
                    tmSaveAs.Enabled = True
                Else
                    ListView1.Items.Clear()
                    ListView2.Items.Clear()
                    ListView3.Items.Clear()
                    List2.Items.Clear()
                    ComboBox1.Items.Clear()
                    ComboBox2.Items.Clear()
                    PictureBox1.BackColor = System.Drawing.Color.Transparent
                    PictureBox2.BackColor = System.Drawing.Color.Transparent
                    PictureBox3.BackColor = System.Drawing.Color.Transparent
                    PictureBox4.BackColor = System.Drawing.Color.Transparent
                    PictureBox5.BackColor = System.Drawing.Color.Transparent
                    LockAll()
                    GroupBox2.Enabled = False
                    tmSave.Enabled = False
                    tmSaveAs.Enabled = False
                    MsgBox("Произошла ошибка анализа файла", MsgBoxStyle.Critical, "Ошибка")
                End If

            End If
        End If
    End Sub
    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        ' Only the right mouse button opens the menu. The position is the click point shifted by
        ' the form's location plus fixed offsets.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Mpopup = New frmPopUp
            Mpopup.AddNewItem("Скопировать в буфер")
            Mpopup.AddNewItem("Показать в виде строки")
            Mpopup.AddNewItem("Заменить строкой")
            Mpopup.AddNewItem("Добавить несколько")
            Mpopup.AddNewItem("Удалить")
            Mpopup.AddNewItem("Анализ")
            Mpopup.Initialize(e.X + Me.Location.X + 15, e.Y + Me.Location.Y + 55)
            ' popCl records which list opened the shared Mpopup, 1 here and 2 for List2, so the
            ' menu's choices can be applied to the right list.
            popCl = 1
        End If
    End Sub
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim i As Integer
        ' The row index doubles as the palette index, so col(i) has to stay in step with
        ' ListView1's rows.
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Selected Then
                lr1.SelectedIndex = col(i).R
                lg1.SelectedIndex = col(i).G
                lb1.SelectedIndex = col(i).B
                ListView1.Items(i).UseItemStyleForSubItems = False
                ' The row stored in IND(0) is returned to the window colour before the new row is
                ' highlighted and stored. Otherwise an earlier highlight would stay visible.
                ListView1.Items(IND(0)).BackColor = SystemColors.Window
                ListView1.Items(i).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
                IND(0) = i
                PictureBox1.BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(i).R, col(i).G, col(i).B))
                Group1.Text = "Цвет №" & i
            End If
        Next
    End Sub
    Private Sub Button5_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim buf As Integer
        If ComboBox1.Enabled = True Then
            ' The result is a random index from Rnd() * Count - 1, which the Integer assignment
            ' rounds. Example: with 10 items and Rnd() = 0.5 this gives 4, and a value near 0
            ' gives -1, which is clamped to 0.
            buf = Rnd() * ComboBox1.Items.Count - 1
            If buf < 0 Then
                buf = 0
                If buf > ComboBox1.Items.Count - 1 Then
                    buf = ComboBox1.Items.Count - 1
                End If
            End If
            ComboBox1.SelectedIndex = buf

        End If
        ' Each combo box is randomized only while it is enabled, so the third and fourth stay
        ' unchanged while a two-colour car is shown.
        If ComboBox2.Enabled = True Then
            buf = Rnd() * ComboBox2.Items.Count - 1
            If buf < 0 Then
                buf = 0
                If buf > ComboBox2.Items.Count - 1 Then
                    buf = ComboBox2.Items.Count - 1
                End If
            End If
            ComboBox2.SelectedIndex = buf
        End If
        If ComboBox3.Enabled = True Then
            buf = Rnd() * ComboBox3.Items.Count - 1
            If buf < 0 Then
                buf = 0
                If buf > ComboBox3.Items.Count - 1 Then
                    buf = ComboBox3.Items.Count - 1
                End If
            End If
            ComboBox3.SelectedIndex = buf
        End If
        If ComboBox4.Enabled = True Then
            buf = Rnd() * ComboBox4.Items.Count - 1
            If buf < 0 Then
                buf = 0
                If buf > ComboBox4.Items.Count - 1 Then
                    buf = ComboBox4.Items.Count - 1
                End If
            End If
            ComboBox4.SelectedIndex = buf
        End If
    End Sub
    Private Sub List2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles List2.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Mpopup = New frmPopUp
            Mpopup.AddNewItem("Скопировать в буфер")
            Mpopup.AddNewItem("Показать в виде строки")
            Mpopup.AddNewItem("Заменить строкой")
            ' The fourth entry here differs from the ListView1 menu, and this menu has no delete
            ' or analysis entries.
            Mpopup.AddNewItem("Добавить/заменить несколько")
            Mpopup.Initialize(e.X + Me.Location.X + 192, e.Y + Me.Location.Y + 75)
            popCl = 2
        End If
    End Sub

    Public Sub List2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles List2.SelectedIndexChanged
        On Error Resume Next
        ' A CarInfo entry has only two colours, so the third and fourth selectors and their
        ' swatches are turned off. The Tag value 2 tells the ListView2 handlers to read CarInfo.
        ComboBox3.Enabled = False
        ComboBox4.Enabled = False
        PictureBox4.BackColor = System.Drawing.Color.Transparent
        PictureBox5.BackColor = System.Drawing.Color.Transparent
        ListView2.Tag = 2
        Dim i, itm, ii As Integer
        Dim B As ListViewItem
        ' Only the first selected row is used. If nothing is selected, the shared index keeps its
        ' previous value.
        For i = 0 To List2.Items.Count - 1
            If List2.Items(i).Selected Then
                index = i
                Exit For
            End If
        Next

        ListView2.Items.Clear()
        itm = index
        ' The ListView3 highlight is cleared as well, because selecting a car in either list
        ' replaces what ListView2 shows.
        List2.Items(IND(1)).BackColor = SystemColors.Window
        ListView3.Items(IND(3)).BackColor = SystemColors.Window
        List2.Items(itm).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
        IND(1) = itm

        ' Each row holds the 1-based number, a swatch for Col1, Col1's palette index, a swatch for
        ' Col2 and Col2's palette index. Each swatch colour is looked up in col by that index.
        For ii = 0 To CarInfo(itm).CarColors.Length - 1
            B = ListView2.Items.Add(ii + 1)
            B.UseItemStyleForSubItems = False
            ' A new item has only its own text as sub-item 0. These checks replace existing cells
            ' and otherwise insert them at the expected positions.
            If B.SubItems.Count > 1 Then
                B.SubItems(1).Text = ""
            Else
                B.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
            B.SubItems(1).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(CarInfo(itm).CarColors(ii).Col1).R, col(CarInfo(itm).CarColors(ii).Col1).G, col(CarInfo(itm).CarColors(ii).Col1).B))

            If B.SubItems.Count > 2 Then
                B.SubItems(2).Text = CarInfo(itm).CarColors(ii).Col1
            Else
                B.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, CarInfo(itm).CarColors(ii).Col1))
            End If


            If B.SubItems.Count > 3 Then
                B.SubItems(3).Text = ""
            Else
                B.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
            B.SubItems(3).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(CarInfo(itm).CarColors(ii).Col2).R, col(CarInfo(itm).CarColors(ii).Col2).G, col(CarInfo(itm).CarColors(ii).Col2).B))
            If B.SubItems.Count > 4 Then
                B.SubItems(4).Text = CarInfo(itm).CarColors(ii).Col2
            Else
                B.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, CarInfo(itm).CarColors(ii).Col2))
            End If
        Next
        ' Selecting the first row fires ListView2_SelectedIndexChanged, which loads that pair into
        ' the combo boxes. For a car with no colours this line fails, and Resume Next skips it.
        ListView2.Items(0).Selected = True
        Button9.Enabled = False
        Button7.Enabled = True

    End Sub
    Public Sub ListView2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged
        On Error Resume Next
        Dim i, itm, count As Integer
        ' Tag 2 reads CarInfo through IND(1) and highlights index columns 2 and 4. Tag 4 reads
        ' CarInfo4 through IND(3) and also highlights columns 6 and 8.
        If ListView2.Tag = 2 Then
            itm = IND(1)
            For i = 0 To ListView2.Items.Count - 1
                If ListView2.Items(i).Selected Then
                    ComboBox1.SelectedIndex = CarInfo(itm).CarColors(i).Col1
                    ComboBox2.SelectedIndex = CarInfo(itm).CarColors(i).Col2
                    ListView2.Items(IND(2)).BackColor = SystemColors.Window
                    ListView2.Items(i).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
                    ListView2.Items(IND(2)).SubItems(2).BackColor = SystemColors.Window
                    ListView2.Items(i).SubItems(2).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
                    ListView2.Items(IND(2)).SubItems(4).BackColor = SystemColors.Window
                    ListView2.Items(i).SubItems(4).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
                    IND(2) = i
                    ' Car and colour numbers are shown 1-based, while IND and i stay 0-based.
                    CarSett.Text = "Автомобиль №" & IND(1) + 1 & " (" & List2.Items(IND(1)).SubItems(1).Text & "); Цвет №" & i + 1
                    Exit For
                End If
            Next
        ElseIf ListView2.Tag = 4 Then
            itm = IND(3)
            For i = 0 To ListView2.Items.Count - 1
                If ListView2.Items(i).Selected Then
                    ComboBox1.SelectedIndex = CarInfo4(itm).CarColors(i).Col1
                    ComboBox2.SelectedIndex = CarInfo4(itm).CarColors(i).Col2
                    ComboBox3.SelectedIndex = CarInfo4(itm).CarColors(i).Col3
                    ComboBox4.SelectedIndex = CarInfo4(itm).CarColors(i).Col4
                    ListView2.Items(IND(2)).BackColor = SystemColors.Window
                    ListView2.Items(i).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
                    ListView2.Items(IND(2)).SubItems(2).BackColor = SystemColors.Window
                    ListView2.Items(i).SubItems(2).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
                    ListView2.Items(IND(2)).SubItems(4).BackColor = SystemColors.Window
                    ListView2.Items(i).SubItems(4).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
                    ListView2.Items(IND(2)).SubItems(6).BackColor = SystemColors.Window
                    ListView2.Items(i).SubItems(6).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
                    ListView2.Items(IND(2)).SubItems(8).BackColor = SystemColors.Window
                    ListView2.Items(i).SubItems(8).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(179, 228, 255))
                    IND(2) = i
                    CarSett.Text = "Автомобиль №" & itm + 1 & " (" & ListView3.Items(itm).SubItems(1).Text & "); Цвет №" & i + 1
                    Exit For
                End If
            Next
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Each combo box gets the next index as text, so every one keeps exactly one item per
        ' palette entry. That is why a combo SelectedIndex can be used directly as an index into
        ' col.
        ComboBox1.Items.Add(CStr(ComboBox1.Items.Count))
        ComboBox2.Items.Add(CStr(ComboBox2.Items.Count))
        ComboBox3.Items.Add(CStr(ComboBox3.Items.Count))
        ComboBox4.Items.Add(CStr(ComboBox4.Items.Count))

        ' Example: with 5 colours, i is 5, and ReDim Preserve col(5) makes the array 6 long with
        ' the new colour in its last slot.
        Dim i As Integer = col.Length
        ReDim Preserve col(i)
        ' The new colour is taken from the current channel selections, which for the lists filled
        ' at load equal the channel values.
        col(i).R = lr1.SelectedIndex
        col(i).G = lg1.SelectedIndex
        col(i).B = lb1.SelectedIndex
        Dim B As ListViewItem = ListView1.Items.Add(i)
        If B.SubItems.Count = 1 Then
            B.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
        End If
        B.UseItemStyleForSubItems = False
        B.SubItems(1).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(i).R, col(i).G, col(i).B))

        ' Selecting the new row fires ListView1_SelectedIndexChanged, which highlights the row and
        ' shows the colour in PictureBox1.
        B.Selected = True

    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim itm As Integer = ComboBox1.SelectedIndex
        ' Mono raises this with -1 when the selected item is removed, as deleting a colour does.
        If itm < 0 Then Exit Sub
        PictureBox2.BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(itm).R, col(itm).G, col(itm).B))
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim itm As Integer = ComboBox2.SelectedIndex
        ' This uses the same guard as ComboBox1, skipping the -1 index that occurs when nothing is
        ' selected.
        If itm < 0 Then Exit Sub
        PictureBox3.BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(itm).R, col(itm).G, col(itm).B))
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim itm As Integer
        If ListView2.Tag = 2 Then
            Dim tel, tl, itema, B As Integer
            Dim LI As ListViewItem
            ' The car is taken from the shared index set by List2's selection handler, and its new
            ' pair is appended after the existing ones.
            tel = index
            itema = IND(1)
            ' tl is the current length, so ReDim Preserve with upper bound tl adds exactly one
            ' slot at position tl. Example: a car with 3 pairs gets a 4th at index 3.
            tl = CarInfo(tel).CarColors.Length


            ReDim Preserve CarInfo(tel).CarColors(tl)
            CarInfo(tel).CarColors(tl).Col1 = ComboBox1.SelectedIndex
            CarInfo(tel).CarColors(tl).Col2 = ComboBox2.SelectedIndex
            itema = tl

            ' The new row is numbered Count + 1, which continues the 1-based numbering and places
            ' it at the same position as the new array slot.
            LI = ListView2.Items.Add(ListView2.Items.Count + 1)
            LI.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
            LI.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, CarInfo(tel).CarColors(itema).Col1))
            LI.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, ""))
            LI.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, CarInfo(tel).CarColors(itema).Col2))

            LI.UseItemStyleForSubItems = False
            LI.SubItems(1).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(CarInfo(tel).CarColors(tl).Col1).R, col(CarInfo(tel).CarColors(tl).Col1).G, col(CarInfo(tel).CarColors(tl).Col1).B))
            LI.SubItems(3).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(CarInfo(tel).CarColors(tl).Col2).R, col(CarInfo(tel).CarColors(tl).Col2).G, col(CarInfo(tel).CarColors(tl).Col2).B))
        ElseIf ListView2.Tag = 4 Then
            Dim tel, tl, itema, B As Integer
            Dim LI As ListViewItem
            ' For four-colour cars, the car comes from IND(3), and all four selectors fill the new
            ' slot. The row then uses eight sub-items: four swatches, each followed by its index.
            tel = IND(3)
            tl = CarInfo4(tel).CarColors.Length

            ReDim Preserve CarInfo4(tel).CarColors(tl)
            CarInfo4(tel).CarColors(tl).Col1 = ComboBox1.SelectedIndex
            CarInfo4(tel).CarColors(tl).Col2 = ComboBox2.SelectedIndex
            CarInfo4(tel).CarColors(tl).Col3 = ComboBox3.SelectedIndex
            CarInfo4(tel).CarColors(tl).Col4 = ComboBox4.SelectedIndex
            itema = tl

            LI = ListView2.Items.Add(ListView2.Items.Count + 1)
            LI.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
            LI.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(tel).CarColors(itema).Col1))
            LI.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, ""))
            LI.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(tel).CarColors(itema).Col2))
            LI.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, ""))
            LI.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(tel).CarColors(itema).Col3))
            LI.SubItems.Insert(7, New ListViewItem.ListViewSubItem(Nothing, ""))
            LI.SubItems.Insert(8, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(tel).CarColors(itema).Col4))
            LI.UseItemStyleForSubItems = False
            LI.SubItems(1).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(CarInfo4(tel).CarColors(tl).Col1).R, col(CarInfo4(tel).CarColors(tl).Col1).G, col(CarInfo4(tel).CarColors(tl).Col1).B))
            LI.SubItems(3).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(CarInfo4(tel).CarColors(tl).Col2).R, col(CarInfo4(tel).CarColors(tl).Col2).G, col(CarInfo4(tel).CarColors(tl).Col2).B))
            LI.SubItems(5).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(CarInfo4(tel).CarColors(tl).Col3).R, col(CarInfo4(tel).CarColors(tl).Col3).G, col(CarInfo4(tel).CarColors(tl).Col3).B))
            LI.SubItems(7).BackColor = System.Drawing.ColorTranslator.FromWin32(RGB(col(CarInfo4(tel).CarColors(tl).Col4).R, col(CarInfo4(tel).CarColors(tl).Col4).G, col(CarInfo4(tel).CarColors(tl).Col4).B))
        End If
    End Sub


End Class
