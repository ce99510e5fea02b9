' Edits the in-memory palette and the two- and four-colour car tables, and keeps the list views in
' step with them. ListView2.Tag holds 2 or 4 to say which table the colour-set rows belong to, and
' IND holds the current selections: IND(0) is a palette entry, IND(1) a two-colour car, IND(3) a
' four-colour car and IND(2) a colour-set row. Every swatch is painted by looking up a palette
' index in col, packing its channels with RGB and converting with ColorTranslator.FromWin32.
' Deletions copy the kept entries into a shorter array and then rebuild the affected list. Saving
' assigns NewFile first and then calls SaveFileNew.
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Объявления"

#Region "Переменные"
#End Region

#Region "Переменные для конвертора цветов"
#End Region

#Region "Массив доступных цветов"
#End Region

#Region "Данные об автомобиле на 2-е цвета"
#End Region

#Region "Данные об автомобиле на 4 цвета"
#End Region

#End Region

    ''' <summary>
    ''' Writes the combo box choices into the selected colour set, then refreshes that ListView2 row
    ''' in place. Even subitems hold the palette index as text and the odd subitem just before each
    ''' one shows its swatch.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim Ind1 As Integer, Ind2 As Integer
        Dim sTemp As ListViewItem

        ' Tag is 4 only after ListView3_SelectedIndexChanged has filled the rows, so this mode
        ' check picks which table and which car index apply.
        If ListView2.Tag = 2 Then
            Ind1 = IND(1)
            Ind2 = IND(2)
            CarInfo(Ind1).CarColors(Ind2).Col1 = ComboBox1.SelectedIndex
            CarInfo(Ind1).CarColors(Ind2).Col2 = ComboBox2.SelectedIndex

            sTemp = ListView2.Items(Ind2)
            sTemp.SubItems(2).Text = ComboBox1.SelectedIndex
            sTemp.SubItems(4).Text = ComboBox2.SelectedIndex
            ' Without this, the item's own style would override the per-subitem BackColor and the
            ' swatches would not show.
            sTemp.UseItemStyleForSubItems = False
            ' RGB packs the channels as R + G*256 + B*65536, which is the layout FromWin32
            ' expects. For example, (179, 228, 255) gives 16770227.
            sTemp.SubItems(1).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo(Ind1).CarColors(Ind2).Col1).R, col(CarInfo(Ind1).CarColors(Ind2).Col1).G, col(CarInfo(Ind1).CarColors(Ind2).Col1).B))
			sTemp.SubItems(3).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo(Ind1).CarColors(Ind2).Col2).R, col(CarInfo(Ind1).CarColors(Ind2).Col2).G, col(CarInfo(Ind1).CarColors(Ind2).Col2).B))
        ElseIf ListView2.Tag = 4 Then
            ' In four-colour mode the car index comes from IND(3), not IND(1). IND(2) is still the
            ' row within ListView2.
            Ind1 = IND(3)
            Ind2 = IND(2)
            CarInfo4(Ind1).CarColors(Ind2).Col1 = ComboBox1.SelectedIndex
            CarInfo4(Ind1).CarColors(Ind2).Col2 = ComboBox2.SelectedIndex
            CarInfo4(Ind1).CarColors(Ind2).Col3 = ComboBox3.SelectedIndex
            CarInfo4(Ind1).CarColors(Ind2).Col4 = ComboBox4.SelectedIndex

            sTemp = ListView2.Items(Ind2)
            sTemp.SubItems(2).Text = ComboBox1.SelectedIndex
            sTemp.SubItems(4).Text = ComboBox2.SelectedIndex
            sTemp.SubItems(6).Text = ComboBox3.SelectedIndex
            sTemp.SubItems(8).Text = ComboBox4.SelectedIndex
            sTemp.UseItemStyleForSubItems = False
            sTemp.SubItems(1).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo4(Ind1).CarColors(Ind2).Col1).R, col(CarInfo4(Ind1).CarColors(Ind2).Col1).G, col(CarInfo4(Ind1).CarColors(Ind2).Col1).B))
			sTemp.SubItems(3).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo4(Ind1).CarColors(Ind2).Col2).R, col(CarInfo4(Ind1).CarColors(Ind2).Col2).G, col(CarInfo4(Ind1).CarColors(Ind2).Col2).B))
			sTemp.SubItems(5).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo4(Ind1).CarColors(Ind2).Col3).R, col(CarInfo4(Ind1).CarColors(Ind2).Col3).G, col(CarInfo4(Ind1).CarColors(Ind2).Col3).B))
			sTemp.SubItems(7).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo4(Ind1).CarColors(Ind2).Col4).R, col(CarInfo4(Ind1).CarColors(Ind2).Col4).G, col(CarInfo4(Ind1).CarColors(Ind2).Col4).B))
		End If
	End Sub

    ''' <summary>
    ''' The selected position in each channel list is itself the channel value, so position 200
    ''' gives 200. Until Loaded is True, a change here leaves PictureBox1 alone.
    ''' </summary>
    Private Sub lr1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles lr1.SelectedIndexChanged
        If Loaded = True Then
			PictureBox1.BackColor = ColorTranslator.FromWin32(RGB(lr1.SelectedIndex, lg1.SelectedIndex, lb1.SelectedIndex))
        End If
    End Sub

    Private Sub lg1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles lg1.SelectedIndexChanged
        If Loaded = True Then
			PictureBox1.BackColor = ColorTranslator.FromWin32(RGB(lr1.SelectedIndex, lg1.SelectedIndex, lb1.SelectedIndex))
        End If
    End Sub

    Private Sub lb1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb1.SelectedIndexChanged
		If Loaded = True Then
			PictureBox1.BackColor = ColorTranslator.FromWin32(RGB(lr1.SelectedIndex, lg1.SelectedIndex, lb1.SelectedIndex))
        End If
    End Sub

    ''' <summary>
    ''' Copies the three channel positions into palette entry IND(0) and recolours that entry's
    ''' swatch in ListView1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ColorIndex As Integer
        ColorIndex = IND(0)
        col(ColorIndex).R = lr1.SelectedIndex
        col(ColorIndex).G = lg1.SelectedIndex
        col(ColorIndex).B = lb1.SelectedIndex

        'Меняем цвет в списке цветов
        ListView1.Items(ColorIndex).UseItemStyleForSubItems = False
        ListView1.Items(ColorIndex).SubItems(1).BackColor = ColorTranslator.FromWin32(RGB(col(ColorIndex).R, col(ColorIndex).G, col(ColorIndex).B))

        'Перерисовываем всё
        ReDrawAll()
    End Sub

#Region "Удаление элемента СПИСКА2"
    ''' <summary>
    ''' Removes colour set IND(2) from the selected car and refuses when it is the car's only set.
    ''' For example, 3 sets with IND(2)=1 leaves a 2-element array holding the old entries 0 and 2.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim i As Integer, c As Integer
        Dim CarColoss() As CarCol
        Dim H As Integer, CH As Integer
        Dim CarColoss4() As CarCol4

        If ListView2.Tag = 2 Then
            H = IND(1)
            If CarInfo(H).CarColors.Length > 1 Then
                ' The new upper bound is Length - 2, which is exactly one element shorter. The
                ' copy loop skips a single index, so c ends at that length.
                ReDim CarColoss(CarInfo(H).CarColors.Length - 2)
                For i = 0 To CarInfo(H).CarColors.Length - 1
                    If i <> IND(2) Then
                        CarColoss(c).Col1 = CarInfo(H).CarColors(i).Col1
                        CarColoss(c).Col2 = CarInfo(H).CarColors(i).Col2
                        c += 1
                    End If
                Next
                ReDim Preserve CarInfo(H).CarColors(CarColoss.Length - 1)
                ' The shortened copy replaces the car's array as a whole.
                CarInfo(H).CarColors = CarColoss
                CarColoss = Nothing
                ' Calling the selection handler again rebuilds ListView2 from the shortened array,
                ' so row numbers stay consecutive.
                List2_SelectedIndexChanged(Nothing, e)
            Else
                MsgBox("Невозможно удалить единственный элемент в списке!", MsgBoxStyle.Exclamation, "Предупреждение")
            End If
        ElseIf ListView2.Tag = 4 Then
            CH = IND(3)
            If CarInfo4(CH).CarColors.Length > 1 Then
                ReDim CarColoss4(CarInfo4(CH).CarColors.Length - 2)
                For i = 0 To CarInfo4(CH).CarColors.Length - 1
                    If i <> IND(2) Then
                        CarColoss4(c).Col1 = CarInfo4(CH).CarColors(i).Col1
                        CarColoss4(c).Col2 = CarInfo4(CH).CarColors(i).Col2
                        CarColoss4(c).Col3 = CarInfo4(CH).CarColors(i).Col3
                        CarColoss4(c).Col4 = CarInfo4(CH).CarColors(i).Col4
                        c += 1
                    End If
                Next
                ReDim Preserve CarInfo4(CH).CarColors(CarColoss4.Length - 1)
                CarInfo4(CH).CarColors = CarColoss4
                CarColoss4 = Nothing
                ' Passing Nothing works because the handler finds the selected car by scanning
                ' ListView3, not by looking at its arguments.
                ListView3_SelectedIndexChanged(Nothing, Nothing)
            Else
                MsgBox("Невозможно удалить единственный элемент в списке!", MsgBoxStyle.Exclamation, "Предупреждение")
            End If
        End If
    End Sub
#End Region

#Region "Сохранение измений в файл"
    ''' <summary>
    ''' Save overwrites the file named by File. SaveFileNew reads NewFile, so NewFile must be set
    ''' first.
    ''' </summary>
    Private Sub tmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmSave.Click
        NewFile = File
        SaveFileNew()
    End Sub

    Private Sub tmSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmSaveAs.Click
        With Save
            .FileName = "carcols.dat"
            .Filter = "*.dat|*.dat"
            ' NewFile changes only when the dialog is confirmed, so a cancel leaves the previous
            ' target as it was.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                NewFile = Save.FileName
                SaveFileNew()
            End If
        End With
    End Sub
#End Region

    Private Sub tmAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmAbout.Click
		MsgBox("Данная программа предназначена для просмотра и редактирования" & vbNewLine & _
            "файла carcols.dat, в котором прописаны параметры раскраски" & vbNewLine & _
            "транспортных средств в GTA San Andreas." & vbNewLine & vbNewLine & _
            "Автор: Иванов Пётр aka DEV" & vbNewLine & _
            "E-Mail: dev@software.example, dev@mail.example" & vbNewLine & vbNewLine & _
            "Конвертор цветов сделан на основе примера Олега Сидорова" & vbNewLine & _
            "E-Mail:sample@forum.example", MsgBoxStyle.Information, "О программе")
    End Sub

#Region "ВЫБРАНА НОВАЯ МАШИНА! НА 4-е цвета!"
    ''' <summary>
    ''' Shows the colour sets of the selected four-colour car in ListView2 and switches the editing
    ''' controls into four-colour mode. It also runs when an item is deselected. With no selected
    ''' item, Sel stays 0 and the first car is shown.
    ''' </summary>
    Private Sub ListView3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView3.SelectedIndexChanged
        ' Any statement that raises an error is skipped and execution moves on to the next one.
        On Error Resume Next
        Dim i As Integer, j As Integer, Sel As Integer
        Dim sTemp As ListViewItem
        For j = 0 To ListView3.Items.Count - 1
            If ListView3.Items(j).Selected = True Then
                Sel = j
                Exit For
            End If
        Next
        ComboBox3.Enabled = True
        ComboBox4.Enabled = True
        ListView2.Tag = 4
        ListView2.Items.Clear()
        ' Clears the highlight from the last selected car in both car lists before highlighting
        ' this one. Only one car at a time stays tinted.
        List2.Items(IND(1)).BackColor = SystemColors.Window
		ListView3.Items(IND(3)).BackColor = SystemColors.Window
		ListView3.Items(Sel).BackColor = ColorTranslator.FromWin32(RGB(179, 228, 255))
		' IND(3) is updated only after the old highlight is cleared, because that clearing step
		' uses the previous value.
		IND(3) = Sel
		For i = 0 To CarInfo4(Sel).CarColors.Length - 1
            ' Items.Add turns i + 1 into the text "1", "2" and so on, giving one-based row
            ' numbers.
            sTemp = ListView2.Items.Add(i + 1)
            sTemp.UseItemStyleForSubItems = False
            ' A new item has only subitem 0, so the Insert branch runs. The count check also lets
            ' the same code reuse subitems that already exist.
            If sTemp.SubItems.Count > 1 Then
                sTemp.SubItems(1).Text = ""
            Else
                sTemp.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
			sTemp.SubItems(1).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo4(Sel).CarColors(i).Col1).R, col(CarInfo4(Sel).CarColors(i).Col1).G, col(CarInfo4(Sel).CarColors(i).Col1).B))

            If sTemp.SubItems.Count > 2 Then
                sTemp.SubItems(2).Text = CarInfo4(Sel).CarColors(i).Col1
            Else
                sTemp.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(Sel).CarColors(i).Col1))
            End If

            If sTemp.SubItems.Count > 3 Then
                sTemp.SubItems(3).Text = ""
            Else
                sTemp.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
			sTemp.SubItems(3).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo4(Sel).CarColors(i).Col2).R, col(CarInfo4(Sel).CarColors(i).Col2).G, col(CarInfo4(Sel).CarColors(i).Col2).B))

            If sTemp.SubItems.Count > 4 Then
                sTemp.SubItems(4).Text = CarInfo4(Sel).CarColors(i).Col2
            Else
                sTemp.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(Sel).CarColors(i).Col2))
            End If
		
            If sTemp.SubItems.Count > 5 Then
                sTemp.SubItems(5).Text = ""
            Else
                sTemp.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
			sTemp.SubItems(5).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo4(Sel).CarColors(i).Col3).R, col(CarInfo4(Sel).CarColors(i).Col3).G, col(CarInfo4(Sel).CarColors(i).Col3).B))


            If sTemp.SubItems.Count > 6 Then
                sTemp.SubItems(6).Text = CarInfo4(Sel).CarColors(i).Col3
            Else
                sTemp.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(Sel).CarColors(i).Col3))
            End If

            If sTemp.SubItems.Count > 7 Then
                sTemp.SubItems(7).Text = ""
            Else
                sTemp.SubItems.Insert(7, New ListViewItem.ListViewSubItem(Nothing, ""))
            End If
			sTemp.SubItems(7).BackColor = ColorTranslator.FromWin32(RGB(col(CarInfo4(Sel).CarColors(i).Col4).R, col(CarInfo4(Sel).CarColors(i).Col4).G, col(CarInfo4(Sel).CarColors(i).Col4).B))

            If sTemp.SubItems.Count > 8 Then
                sTemp.SubItems(8).Text = CarInfo4(Sel).CarColors(i).Col4
            Else
                sTemp.SubItems.Insert(8, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(Sel).CarColors(i).Col4))
            End If
        Next
        ' Selecting row 0 passes the first colour set on to whatever handles ListView2 selection.
        ListView2.Items(0).Selected = True
        ' Button7 removes a two-colour car, so it is disabled while a four-colour car is shown.
        Button7.Enabled = False
        Button9.Enabled = True
    End Sub
#End Region

    ''' <summary>
    ''' Previews the chosen palette entry. SelectedIndex is -1 when the box is cleared, and that
    ''' case is skipped before col is indexed.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim Index As Integer = ComboBox3.SelectedIndex
        If Index < 0 Then Exit Sub
		PictureBox4.BackColor = ColorTranslator.FromWin32(RGB(col(Index).R, col(Index).G, col(Index).B))
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
		Dim Index As Integer = ComboBox4.SelectedIndex
		If Index < 0 Then Exit Sub
		PictureBox5.BackColor = ColorTranslator.FromWin32(RGB(col(Index).R, col(Index).G, col(Index).B))
    End Sub

#Region "Добавляем 2-х цветную машину"
    ''' <summary>
    ''' The main form stays disabled until fAdd raises Clicked. A disposed fAdd is replaced first so
    ''' that GetColors always has a live form.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Enabled = False
        If fAdd.IsDisposed Then fAdd = New frmAdd
        fAdd.GetColors(CarsVariants.ColorsCar2)
    End Sub

    ''' <summary>
    ''' Handles both OK and other buttons from the add form. It hides the form and re-enables this
    ''' one in every case, but appends a car only on OK.
    ''' </summary>
    Private Sub fAdd_Clicked(ByVal Button As frmAdd.AddButtons, ByVal Format As CarsVariants) Handles fAdd.Clicked
        fAdd.Hide()
        Me.Enabled = True
        Dim Num As Integer
        Dim sTemp As ListViewItem
        Select Case Format
            Case CarsVariants.ColorsCar2
                If Button = frmAdd.AddButtons.OK Then
                    ' Num equals the old length, so after ReDim Preserve it is the new last index.
                    ' For example, 5 cars gives Num = 5 and a 6-element array.
                    Num = CarInfo.Length
                    ReDim Preserve CarInfo(Num)
                    CarInfo(Num) = fAdd.Car2
                    sTemp = List2.Items.Add(Num + 1)
                    If sTemp.SubItems.Count > 1 Then
                        sTemp.SubItems(1).Text = CarInfo(Num).CarName
                    Else
                        sTemp.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, CarInfo(Num).CarName))
                    End If
                    ' Selecting the new row triggers that list's selection handler, which loads
                    ' the new car's colour sets.
                    List2.Items(Num).Selected = True
                End If
            Case CarsVariants.ColorsCar4
                If Button = frmAdd.AddButtons.OK Then
                    Num = CarInfo4.Length
                    ReDim Preserve CarInfo4(Num)
                    CarInfo4(Num) = fAdd.Car4
                    sTemp = ListView3.Items.Add(Num + 1)
                    If sTemp.SubItems.Count > 1 Then
                        sTemp.SubItems(1).Text = CarInfo4(Num).CarName
                    Else
                        sTemp.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(Num).CarName))
                    End If
                    ListView3.Items(Num).Selected = True
                End If
        End Select
        Me.Select()
    End Sub
#End Region

#Region "Добавляем 4-х цветную машину"
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Me.Enabled = False
        If fAdd.IsDisposed Then fAdd = New frmAdd
        fAdd.GetColors(CarsVariants.ColorsCar4)
    End Sub
#End Region

#Region "Удаляем выделенную машину из НА 4-е ЦВЕТА !!"
    ''' <summary>
    ''' Deletes the selected four-colour car, then renumbers ListView3 by rebuilding it from the
    ''' shortened array. The list must keep at least one car.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim SelectedIndex As Integer
        If ListView3.Items.Count > 1 Then
            Dim CarColoss() As Cars4
            Dim j As Integer
            Dim i As Integer
            ' The loop does not stop at the first match, so with several items selected the last
            ' one is removed. With none selected, SelectedIndex stays 0.
            For i = 0 To ListView3.Items.Count - 1
                If ListView3.Items(i).Selected = True Then
                    SelectedIndex = i
                End If
            Next
            i = 0
            ' Clearing first lets the loop below add rows in order, so the numbers run 1..n-1 with
            ' no gaps. For example, deleting index 1 from 4 cars leaves the old cars 0, 2 and 3,
            ' shown as rows 1, 2 and 3.
            ListView3.Items.Clear()
            ReDim CarColoss(CarInfo4.Length - 2)

            For j = 0 To CarInfo4.Length - 1
                If j <> SelectedIndex Then
                    CarColoss(i) = CarInfo4(j)
                    Dim sTemp As ListViewItem = _
                    ListView3.Items.Add(i + 1)
                    If sTemp.SubItems.Count > 1 Then
                        sTemp.SubItems(1).Text = CarColoss(i).CarName
                    Else
                        sTemp.SubItems.Insert(1, _
                        New ListViewItem.ListViewSubItem(Nothing, CarColoss(i).CarName))
                    End If
                    i = i + 1
                End If
            Next
            ' CarInfo4 ends up as the CarColoss array itself. The ReDim before that assignment
            ' does not affect the result.
            CarInfo4 = Nothing
            ReDim CarInfo4(CarColoss.Length - 1)
            CarInfo4 = CarColoss
            CarColoss = Nothing
            ' Selecting shows the new first vehicle, so it comes after the array is replaced.
            ListView3.Items(0).Selected = True
        Else
            MsgBox("Невозможно удалить единственный элемент в списке!", MsgBoxStyle.Exclamation, "Предупреждение")
        End If
    End Sub
#End Region

#Region "Удаляем выделенную машину НА 2 ЦВЕТА !!"
    ''' <summary>
    ''' Same procedure as Button9_Click, applied to List2 and the two-colour table CarInfo.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim SelectedIndex As Integer
        If List2.Items.Count > 1 Then
            Dim CarColoss() As Cars
            Dim j As Integer
            Dim i As Integer
            ' As with the four-colour list, the last selected item wins, and the index falls back
            ' to 0 when nothing is selected.
            For i = 0 To List2.Items.Count - 1
                If List2.Items(i).Selected = True Then
                    SelectedIndex = i
                End If
            Next
            i = 0
            List2.Items.Clear()
            ReDim CarColoss(CarInfo.Length - 2)

            For j = 0 To CarInfo.Length - 1
                If j <> SelectedIndex Then
                    CarColoss(i) = CarInfo(j)
                    Dim sTemp As ListViewItem = _
                    List2.Items.Add(i + 1)
                    If sTemp.SubItems.Count > 1 Then
                        sTemp.SubItems(1).Text = CarColoss(i).CarName
                    Else
                        sTemp.SubItems.Insert(1, _
                        New ListViewItem.ListViewSubItem(Nothing, CarColoss(i).CarName))
                    End If
                    i = i + 1
                End If
            Next
            CarInfo = Nothing
            ReDim CarInfo(CarColoss.Length - 1)
            CarInfo = CarColoss
            CarColoss = Nothing
            ' Selecting shows the new first vehicle, so it comes after the array is replaced.
            List2.Items(0).Selected = True
        Else
            MsgBox("Невозможно удалить единственный элемент в списке!", MsgBoxStyle.Exclamation, "Предупреждение")
        End If
    End Sub
#End Region

End Class
