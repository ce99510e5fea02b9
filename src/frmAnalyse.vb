Public Class frmAnalyse
    ''' <summary>
    ''' Index is the kept original; sArr holds the later indices found equal or similar to it.
    ''' </summary>
    Structure S
        Dim Index As Integer
        Dim sArr() As Integer

    End Structure

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim id, id2, i, c As Integer ' Temp variables
        Dim sIdx As Integer ' Index for second array
        Dim j As Integer
        Dim SuccessString As String
        Dim Newcol() As frmMain.Colors
        Dim fl As Boolean

        ' =============================
        ' === Совпадение - простое  ===
        ' =============================
        Dim sPairs() As S
        sPairs = Nothing

        ' Поиск дубликатов в массиве
        For i = 0 To frmMain.col.Length - 1
            Dim temp As frmMain.Colors
            temp = frmMain.col(i)
            fl = False

            ' Сравниваем новый цвет со всеми последующими. Это сделано для того, чтобы исключить повторения пар в процессе анализа (1,2<-> 2,1 - одно и то же).
            For j = i + 1 To frmMain.col.Length - 1

                ' Проверяем - первый ли это цвет не найденной пары и если нет, то проверяем все предыдущие пары с тем же индексом.
                If Not IsNothing(sPairs) Then

                    ' A color already filed under an earlier group, as original or member, is
                    ' skipped, so no index lands in two groups.
                    For id2 = 0 To sPairs.Length - 1
                        If j = sPairs(id2).Index Then GoTo NextColor

                        For c = 0 To sPairs(id2).sArr.Length - 1
                            If j = sPairs(id2).sArr(c) Then GoTo NextColor 'Если текущий цвет уже входит в пару - проверять самого себя не надо
                        Next
                    Next
                End If


                Dim temp2 As frmMain.Colors
                temp2 = frmMain.col(j)

                ' Only B, G and R are compared.
                If (temp.B = temp2.B And temp.G = temp2.G And temp.R = temp2.R) Then
                    ' fl creates the group for color i once, on its first match; later matches
                    ' only extend its sArr.
                    If fl = False Then

                        ReDim Preserve sPairs(sIdx)
                        sPairs(sIdx).Index = i
                        sIdx += 1
                        fl = True
                    End If

                    ReDim Preserve sPairs(sIdx - 1).sArr(id)

                    sPairs(sIdx - 1).sArr(id) = j
                    id += 1
                End If

NextColor:
            Next j
            ' Restarts the member count so the next group's sArr begins at 0.
            id = 0

        Next i

        ' =========================================
        ' === Конец обнаружения пар дубликатов ===
        ' =========================================

        ' Display found colors
        If Not IsNothing(sPairs) Then
            For i = 0 To sPairs.Length - 1
                ' Each line reads the original index, a colon, then the member indices separated
                ' by spaces.
                SuccessString &= vbNewLine & sPairs(i).Index & " :"
                For j = 0 To sPairs(i).sArr.Length - 1
                    SuccessString &= sPairs(i).sArr(j) & " "
                Next
            Next

            MsgBox(SuccessString)

            If MsgBox("Найдено совпадение цветов. Удалить их?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Оптимизация") = MsgBoxResult.Yes Then

                GroupBox1.Enabled = False
                sIdx = 0 'Id array 2
                Me.Text = "Подготовка..."

                ' NewID array
                Dim Newid(frmMain.col.Length - 1) As Integer

                ' Создаем новый массив индексов
                For i = 0 To frmMain.col.Length - 1

                    Newid(i) = -1

                    For j = 0 To sPairs.Length - 1
                        id2 = sPairs(j).Index
                        For c = 0 To sPairs(j).sArr.Length - 1
                            id = sPairs(j).sArr(c)
                            ' A member takes the new index of its group's Index, computed
                            ' earlier because Index is lower; sIdx counts the members so far.
                            If i = id Then
                                sIdx += 1
                                Newid(i) = Newid(id2)
                            End If
                        Next
                    Next
                    If Newid(i) = -1 Then Newid(i) = i - sIdx
                Next i

                Me.Text = "Удаление из списка..."

                i = 0
                id = 0
                c = 0
                id2 = 0
                sIdx = 0
                j = 0

                ' Keeps every color that is not some group's member, in its old order, so
                ' originals stay.
                For i = 0 To frmMain.col.Length - 1
                    Dim toDel As Boolean = True
                    For j = 0 To sPairs.Length - 1
                        For c = 0 To sPairs(j).sArr.Length - 1
                            id = sPairs(j).sArr(c)
                            If i = id Then toDel = False

                        Next
                    Next
                    If toDel Then

                        ReDim Preserve Newcol(sIdx)
                        Newcol(sIdx) = frmMain.col(i)
                        sIdx += 1
                    End If
                Next i

                ' Kept colors move down by the number of members removed before them: dropping 2
                ' and 4 from 0..5 puts old 3 at 2 and old 5 at 3, as Newid says.
                frmMain.col = Newcol

                Me.Text = "Замена элементов..."

                ' Every colour slot takes its colour's new index.
                Renumber(Newid)

                Me.Text = "Перезагрузка данных..."

                ReloadMain()

                Me.Text = "Готово!"
                frmMain.ReDrawAll()
                GroupBox1.Enabled = True
                ' Timer1 (2000 ms) puts the title back to "Анализ" on its first tick and then
                ' stops itself.
                Timer1.Enabled = True
            End If
        Else
            MsgBox("Совпадений не найдено!", MsgBoxStyle.Information, "Оптимизация")
        End If

    End Sub
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Me.Text = "Отклонение цвета : " & TrackBar1.Value
    End Sub
    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        Me.Text = "Отклонение цвета : " & TrackBar1.Value
        ' Starts the same title reset after the slider moves.
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Returns True only when each of B, R and G differs by no more than the slider value (0 to
    ''' 40). Any early Exit Function leaves the default False. With tolerance 5, (100,50,20) and
    ''' (103,46,25) differ by 3, 4 and 5 and match, but a difference of 6 on any channel does not.
    ''' </summary>
    Private Function Podh(ByVal temp As frmMain.Colors, ByVal temp2 As frmMain.Colors) As Boolean

        Dim curT As Integer = TrackBar1.Value ' Threshold
        Dim ch1 As Integer = temp.B
        Dim ch2 As Integer = temp2.B
        Dim diff As Integer = ch1 - ch2

        ' Перевод из "-" в "+"
        If diff < 0 Then diff = Mid(diff.ToString, 2)
        If (diff > curT) Then Exit Function

        ch1 = temp.R
        ch2 = temp2.R
        diff = ch1 - ch2
        If diff < 0 Then diff = Mid(diff.ToString, 2)
        If (diff > curT) Then Exit Function

        ch1 = temp.G
        ch2 = temp2.G
        diff = ch1 - ch2
        If diff < 0 Then diff = Mid(diff.ToString, 2)
        If (diff > curT) Then Exit Function

        Podh = True

    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click


        Dim id, id2, i, c As Integer ' Temp variables
        Dim sIdx As Integer ' Index for second array
        Dim j As Integer
        Dim SuccessString As String
        Dim Newcol() As frmMain.Colors

        Dim sPairs() As S
        sPairs = Nothing


        Dim fl As Boolean

        ' Поиск дубликатов в массиве
        For i = 0 To frmMain.col.Length - 1
            Dim temp As frmMain.Colors
            temp = frmMain.col(i)
            fl = False

            ' Сравниваем новый цвет со всеми последующими. Это сделано для того, чтобы исключить повторения пар в процессе анализа (1,2<-> 2,1 - одно и то же).
            For j = i + 1 To frmMain.col.Length - 1

                ' Проверяем - первый ли это цвет не найденной пары и если нет, то проверяем все предыдущие пары с тем же индексом.
                If Not IsNothing(sPairs) Then

                    ' Same skip rule as in Button1_Click. A member of an earlier group opens
                    ' no group of its own, so no colour joins one beyond the original's tolerance.
                    For id2 = 0 To sPairs.Length - 1
                        If j = sPairs(id2).Index Then GoTo NextColor

                        For c = 0 To sPairs(id2).sArr.Length - 1
                            If j = sPairs(id2).sArr(c) Then GoTo NextColor 'Если текущий цвет уже входит в пару - проверять самого себя не надо
                            If i = sPairs(id2).sArr(c) Then GoTo NextColor
                        Next
                    Next
                End If


                Dim temp2 As frmMain.Colors
                temp2 = frmMain.col(j)

                ' A color joins a group when Podh finds it within tolerance of that group's
                ' original. Members are checked only against the original, not against each other:
                ' with tolerance 5, values 95 and 105 both join 100 though they are 10 apart.
                If (Podh(temp, temp2)) Then
                    If fl = False Then

                        ReDim Preserve sPairs(sIdx)
                        sPairs(sIdx).Index = i
                        sIdx += 1
                        fl = True
                    End If

                    ReDim Preserve sPairs(sIdx - 1).sArr(id)

                    sPairs(sIdx - 1).sArr(id) = j
                    id += 1
                End If

NextColor:
            Next j
            id = 0

        Next i

        ' =========================================
        ' === Конец обнаружения пар дубликатов ===
        ' =========================================

        ' Display found colors
        If Not IsNothing(sPairs) Then
            For i = 0 To sPairs.Length - 1
                SuccessString &= vbNewLine & sPairs(i).Index & " :"
                For j = 0 To sPairs(i).sArr.Length - 1
                    SuccessString &= sPairs(i).sArr(j) & " "
                Next
            Next

            MsgBox(SuccessString)

            If MsgBox("Найдены похожие цвета. Удалить их?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Оптимизация") = MsgBoxResult.Yes Then

                GroupBox1.Enabled = False

                sIdx = 0 'Id array 2

                Me.Text = "Подготовка..."

                ' NewID array
                Dim Newid(frmMain.col.Length - 1) As Integer

                ' Создаем новый массив индексов
                For i = 0 To frmMain.col.Length - 1

                    Newid(i) = -1

                    For j = 0 To sPairs.Length - 1
                        id2 = sPairs(j).Index
                        For c = 0 To sPairs(j).sArr.Length - 1
                            id = sPairs(j).sArr(c)
                            ' A member takes the new index of its group's Index, computed
                            ' earlier because Index is lower; sIdx counts the members so far.
                            If i = id Then
                                sIdx += 1
                                Newid(i) = Newid(id2)
                            End If
                        Next
                    Next
                    If Newid(i) = -1 Then Newid(i) = i - sIdx
                Next i

                ' Выбираем только элементы, которые являются оригиналами

                Me.Text = "Удаление из списка..."

                i = 0
                id = 0
                c = 0
                id2 = 0
                sIdx = 0
                j = 0

                For i = 0 To frmMain.col.Length - 1
                    Dim toDel As Boolean = True
                    For j = 0 To sPairs.Length - 1
                        For c = 0 To sPairs(j).sArr.Length - 1
                            id = sPairs(j).sArr(c)
                            If i = id Then toDel = False

                        Next
                    Next
                    If toDel Then

                        ReDim Preserve Newcol(sIdx)
                        Newcol(sIdx) = frmMain.col(i)
                        sIdx += 1
                    End If
                Next i

                ' Same index shift as in Button1_Click.
                frmMain.col = Newcol

                Me.Text = "Замена элементов..."

                Renumber(Newid)

                Me.Text = "Перезагрузка данных..."

                ReloadMain()
                Me.Text = "Готово!"
                frmMain.ReDrawAll()
                GroupBox1.Enabled = True
                Timer1.Enabled = True
            End If
        Else
            MsgBox("Совпадений не найдено!", MsgBoxStyle.Information, "Оптимизация")
        End If
    End Sub
    ''' <summary>
    ''' Points every colour slot of every two- and four-colour vehicle at Newid(old index). A slot
    ''' outside the palette is left as it is.
    ''' </summary>
    Private Sub Renumber(ByVal Newid() As Integer)
        Dim i, c As Integer
        For i = 0 To frmMain.CarInfo.Length - 1
            For c = 0 To frmMain.CarInfo(i).CarColors.Length - 1
                With frmMain.CarInfo(i).CarColors(c)
                    .Col1 = NewIndex(Newid, .Col1)
                    .Col2 = NewIndex(Newid, .Col2)
                End With
            Next
        Next
        For i = 0 To frmMain.CarInfo4.Length - 1
            For c = 0 To frmMain.CarInfo4(i).CarColors.Length - 1
                With frmMain.CarInfo4(i).CarColors(c)
                    .Col1 = NewIndex(Newid, .Col1)
                    .Col2 = NewIndex(Newid, .Col2)
                    .Col3 = NewIndex(Newid, .Col3)
                    .Col4 = NewIndex(Newid, .Col4)
                End With
            Next
        Next
    End Sub

    Private Function NewIndex(ByVal Newid() As Integer, ByVal old As Integer) As Integer
        If old < 0 Or old > Newid.Length - 1 Then Return old
        Return Newid(old)
    End Function

    ''' <summary>
    ''' Refills the main form's palette list and the four colour selectors from frmMain.col.
    ''' </summary>
    Private Sub ReloadMain()
        Dim i As Integer
        ' Очищаем список.
        frmMain.ListView1.Items.Clear()

        Dim curItem As ListViewItem

        For i = 0 To frmMain.col.Length - 1

            curItem = frmMain.ListView1.Items.Add(i)
            ' Without this the item's own style paints every subitem and the swatch color
            ' never shows.
            curItem.UseItemStyleForSubItems = False
            curItem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
            ' RGB packs the channels into a Win32 color value that FromWin32 turns back
            ' into a Color.
            curItem.SubItems.Item(1).BackColor = ColorTranslator.FromWin32(RGB(frmMain.col(i).R, frmMain.col(i).G, frmMain.col(i).B))

        Next
        ' The selectors list indices 0 to the new count minus one, so none offers a
        ' position past the shortened array.
        With frmMain.ComboBox1
            .Items.Clear()
            For i = 0 To frmMain.col.Length - 1
                .Items.Add(i)
            Next
        End With
        With frmMain.ComboBox2
            .Items.Clear()
            For i = 0 To frmMain.col.Length - 1
                .Items.Add(i)
            Next
        End With
        With frmMain.ComboBox3
            .Items.Clear()
            For i = 0 To frmMain.col.Length - 1
                .Items.Add(i)
            Next
        End With
        With frmMain.ComboBox4
            .Items.Clear()
            For i = 0 To frmMain.col.Length - 1
                .Items.Add(i)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Finds the colours that no slot of any two- or four-colour vehicle uses and, after the user
    ''' agrees, removes them and renumbers the vehicles.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i, sIdx As Integer
        Dim SuccessString As String
        Dim Newcol() As frmMain.Colors
        ' Used(i) tells that some slot holds colour i; a slot outside the palette marks nothing.
        Dim Used(frmMain.col.Length - 1) As Boolean
        Dim Newid(frmMain.col.Length - 1) As Integer

        For i = 0 To frmMain.CarInfo.Length - 1
            For Each cc As frmMain.CarCol In frmMain.CarInfo(i).CarColors
                For Each id As Integer In {cc.Col1, cc.Col2}
                    If id >= 0 And id < Used.Length Then Used(id) = True
                Next
            Next
        Next
        For i = 0 To frmMain.CarInfo4.Length - 1
            For Each cc As frmMain.CarCol4 In frmMain.CarInfo4(i).CarColors
                For Each id As Integer In {cc.Col1, cc.Col2, cc.Col3, cc.Col4}
                    If id >= 0 And id < Used.Length Then Used(id) = True
                Next
            Next
        Next

        ' Kept colours keep their order, so Newid(i) counts the kept colours before i.
        For i = 0 To Used.Length - 1
            If Used(i) Then
                ReDim Preserve Newcol(sIdx)
                Newcol(sIdx) = frmMain.col(i)
                Newid(i) = sIdx
                sIdx += 1
            Else
                SuccessString &= i & " "
            End If
        Next

        If SuccessString = "" Then
            MsgBox("Неиспользуемых цветов не найдено!", MsgBoxStyle.Information, "Оптимизация")
            Exit Sub
        End If

        MsgBox(SuccessString)

        If MsgBox("Найдены неиспользуемые цвета. Удалить их?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Оптимизация") = MsgBoxResult.Yes Then
            GroupBox1.Enabled = False
            frmMain.col = Newcol
            Renumber(Newid)
            ReloadMain()
            Me.Text = "Готово!"
            frmMain.ReDrawAll()
            GroupBox1.Enabled = True
            Timer1.Enabled = True
        End If
    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Text = "Анализ"
        Timer1.Enabled = False
    End Sub
End Class
