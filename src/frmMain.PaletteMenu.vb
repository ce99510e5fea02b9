' Handles the palette context menu of the main form, working on colour IND(0) of the palette array
' col. Each colour appears in three places that must stay in step: an element of col, a ListView1
' row whose subitem 1 shows the swatch, and one numbered entry in each of four combo boxes. Car
' colour slots in CarInfo and CarInfo4 refer to colours by index, so deleting a colour renumbers
' them. Text is entered in the modal frmText dialog, and the entered text is read back from
' tempstr after ShowDialog returns.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a palette action on colour IND(0): 0 copies it, 1 shows it, 2 replaces it, 3 appends
    ''' new colours, 4 deletes it, 5 opens the palette analysis. Colours are exchanged as "R,G,B"
    ''' text.
    ''' </summary>
    Public Sub PopUp1(ByVal index As Integer)
        If index = 0 Then
            ' Puts the channels on the clipboard as decimal text, for example "255,128,0".
            Clipboard.SetText(col(IND(0)).R & "," & col(IND(0)).G & "," & col(IND(0)).B)
        ElseIf index = 1 Then
            frmText.TextBox1.Text = col(IND(0)).R & "," & col(IND(0)).G & "," & col(IND(0)).B
            frmText.TextBox1.ReadOnly = True
            frmText.Text = "Просмотр"
            frmText.ShowDialog()
        ElseIf index = 2 Then
            Dim str1(2) As String
            'Замена
            frmText.TextBox1.Text = col(IND(0)).R & "," & col(IND(0)).G & "," & col(IND(0)).B
            frmText.TextBox1.ReadOnly = False
            frmText.Lett = "1234567890,"
            frmText.Text = "Замена"
            frmText.ShowDialog()

            ' A blank entry leaves the colour unchanged.
            If Trim(tempstr) = "" Then
                Exit Sub
            End If

            ' The limit of 3 keeps any extra commas in the last part, and Val stops at the first
            ' character that is not part of a number, so "1,2,3,4" gives 1, 2 and 3.
            str1 = Split(tempstr, ",", 3)
            ' Pads short input with zeros: "10,20" splits into two parts, so i runs once with 2
            ' and the blue channel becomes 0.
            For i = str1.Length To 2
                ReDim Preserve str1(2)
                str1(i) = 0
            Next
            For i = 0 To 2
                str1(i) = Val(str1(i))
            Next
            ' Values above 255 are capped here so that CByte below cannot overflow.
            If str1(0) > 255 Then str1(0) = 255
            If str1(1) > 255 Then str1(1) = 255
            If str1(2) > 255 Then str1(2) = 255

            Dim j = IND(0)
            col(j).R = CByte(str1(0))
            col(j).G = CByte(str1(1))
            col(j).B = CByte(str1(2))

            ' Each of these lists is selected by channel value, so each one needs an item for
            ' every value from 0 to 255.
            lr1.SelectedIndex = col(j).R
            lg1.SelectedIndex = col(j).G
            lb1.SelectedIndex = col(j).B

            ' Without this, the row style would override the subitem's BackColor and the swatch
            ' would not show.
            ListView1.Items(j).UseItemStyleForSubItems = False
            ' RGB builds a Win32 colour value with red in the low byte, and FromWin32 converts it
            ' to a Color.
            ListView1.Items(j).SubItems(1).BackColor = ColorTranslator.FromWin32(RGB(col(j).R, col(j).G, col(j).B))

            ReDrawAll()

        ElseIf index = 3 Then
            Dim str1 As String()
            Dim ment() As String
            ReDim str1(2)
            'добавить несколько ЦВЕТОВ
            frmText.TextBox1.Text = ""
            frmText.TextBox1.ReadOnly = False
            frmText.Lett = "1234567890,"
            frmText.Text = "Добавить"
            frmText.ShowDialog()
            ' Each input line adds one colour. Whitespace-only lines are skipped below, and Val
            ' skips blanks, tabs and line feeds, so any line feed left on a piece does not affect
            ' parsing.
            ment = tempstr.Split(vbCrLf)

            For i = 0 To ment.Length - 1
                If Trim(ment(i).Replace(vbTab, " ").Replace(vbLf, " ")) = "" Then

                Else
                    str1 = Split(ment(i), ",", 3)
                    For k = str1.Length To 2
                        ReDim Preserve str1(2)
                        str1(k) = 0
                    Next
                    For k = 0 To 2
                        str1(k) = Val(str1(k))
                    Next
                    If str1(0) > 255 Then str1(0) = 255
                    If str1(1) > 255 Then str1(1) = 255
                    If str1(2) > 255 Then str1(2) = 255

                    ' The new item text equals the old count, which is also the index j the colour
                    ' receives. This keeps all four combos at one item per colour.
                    ComboBox1.Items.Add(CStr(ComboBox1.Items.Count))
                    ComboBox2.Items.Add(CStr(ComboBox2.Items.Count))
                    ComboBox3.Items.Add(CStr(ComboBox3.Items.Count))
                    ComboBox4.Items.Add(CStr(ComboBox4.Items.Count))

                    ' Grows col by one. With 5 colours, j is 5 and the array now runs from 0 to 5.
                    Dim j = col.Length
                    ReDim Preserve col(col.Length)

                    col(j).R = CByte(str1(0))
                    col(j).G = CByte(str1(1))
                    col(j).B = CByte(str1(2))

                    ' The row text is the new colour's index, and the empty subitem inserted next
                    ' holds the swatch.
                    Dim Itm As ListViewItem = ListView1.Items.Add(j)
                    Itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
                    Itm.UseItemStyleForSubItems = False
                    Itm.SubItems(1).BackColor = ColorTranslator.FromWin32(RGB(col(j).R, col(j).G, col(j).B))
                End If
            Next
        ElseIf index = 4 Then
            'удалить цвет
            If col.Length < 2 Then
                ' At least one colour must remain, because removed references fall back to colour
                ' 0 and newCol is sized col.Length - 2.
                MsgBox("Невозможно удалить единственный элемент в списке!", MsgBoxStyle.Exclamation, "Предупреждение")
                Exit Sub
            End If

            Dim repl As Integer = -1
            Dim i As Integer
            ' Cancel at a prompt puts back the slots that were already renumbered before it.
            Dim oldCar As Cars() = CarInfo.Clone, oldCar4 As Cars4() = CarInfo4.Clone
            ' Array Clone copies only the outer array, so each CarColors array is cloned as well,
            ' letting the backup keep the old slot values.
            For i = 0 To CarInfo.Length - 1 : oldCar(i).CarColors = CarInfo(i).CarColors.Clone : Next
            For i = 0 To CarInfo4.Length - 1 : oldCar4(i).CarColors = CarInfo4(i).CarColors.Clone : Next

            For i = 0 To CarInfo.Length - 1
                For k = 0 To CarInfo(i).CarColors.Length - 1
                    With CarInfo(i).CarColors(k)
                        If .Col1 = IND(0) Or .Col2 = IND(0) Then
                            ' The user is asked only at the first slot that uses the colour. The
                            ' chosen repl then applies to every later match in both CarInfo and
                            ' CarInfo4.
                            If repl = -1 Then
                                ' Combining OkCancel with AbortRetryIgnore gives Yes, No and
                                ' Cancel buttons. Closing the prompt any other way keeps repl at
                                ' -1, which the range check turns into 0.
                                Dim iii As Integer = MsgBox("Одно или более т.с. использует данный цвет. Хотите заменить на указанный?" & vbCrLf &
                                                            "Да - указать цвет" & vbCrLf &
                                                            "Нет - заменить на первый цвет",
                                                            MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore, "Удаление")

                                Select Case iii
                                    Case MsgBoxResult.Yes
                                        ' Val returns 0 for a cancelled or non-numeric entry.
                                        repl = Val(InputBox("Введите номер цвета", "Замена", "0"))
                                        If IsNothing(repl) Then repl = 0
                                    Case MsgBoxResult.No
                                        repl = 0
                                    Case MsgBoxResult.Cancel
                                        CarInfo = oldCar
                                        Exit Sub
                                End Select
                                ' A value above col.Length - 2 or below 0, or no choice at all, falls
                                ' back to colour 0.
                                If repl > col.Length - 2 Or repl < 0 Then repl = 0
                            End If
                            ' repl is stored first and then goes through the shift below, so a
                            ' value above IND(0) ends up one lower. For example, deleting colour 1
                            ' with repl 3 leaves the slot at 2, which is the new position of the
                            ' old colour 3.
                            If .Col1 = IND(0) Then .Col1 = repl
                            If .Col2 = IND(0) Then .Col2 = repl
                        End If
                        ' Every index above the deleted colour moves down by one to match the
                        ' compacted palette, and indices below it stay the same.
                        If .Col1 > IND(0) Then .Col1 -= 1
                        If .Col2 > IND(0) Then .Col2 -= 1
                    End With
                Next
            Next

            For i = 0 To CarInfo4.Length - 1
                For k = 0 To CarInfo4(i).CarColors.Length - 1
                    With CarInfo4(i).CarColors(k)
                        ' Same replacement and shift as above, applied to the four-colour slots.
                        If .Col1 = IND(0) Or .Col2 = IND(0) Or .Col3 = IND(0) Or .Col4 = IND(0) Then
                            'col1,col2,col3,col4
                            If repl = -1 Then
                                Dim iii As Integer = MsgBox("Одно или более т.с. использует данный цвет. Хотите заменить на указанный?" & vbCrLf &
                                                            "Да - указать цвет" & vbCrLf &
                                                            "Нет - заменить на первый цвет",
                                                            MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore, "Удаление")

                                Select Case iii
                                    Case MsgBoxResult.Yes
                                        repl = Val(InputBox("Введите номер цвета", "Замена", "0"))
                                        If IsNothing(repl) Then repl = 0
                                    Case MsgBoxResult.No
                                        repl = 0
                                    Case MsgBoxResult.Cancel
                                        CarInfo = oldCar : CarInfo4 = oldCar4
                                        Exit Sub
                                End Select
                                If repl > col.Length - 2 Or repl < 0 Then repl = 0
                            End If
                            If .Col1 = IND(0) Then .Col1 = repl
                            If .Col2 = IND(0) Then .Col2 = repl
                            If .Col3 = IND(0) Then .Col3 = repl
                            If .Col4 = IND(0) Then .Col4 = repl
                        End If
                        If .Col1 > IND(0) Then .Col1 -= 1
                        If .Col2 > IND(0) Then .Col2 -= 1
                        If .Col3 > IND(0) Then .Col3 -= 1
                        If .Col4 > IND(0) Then .Col4 -= 1
                    End With
                Next
            Next
            ' The list is rebuilt so that row numbers match the new indices, which is why j, and
            ' not i, is used as the text.
            ListView1.Items.Clear()
            Dim newCol(col.Length - 2) As Colors
            Dim j = 0
            For i = 0 To col.Length - 1
                If i <> IND(0) Then
                    newCol(j).R = col(i).R
                    newCol(j).G = col(i).G
                    newCol(j).B = col(i).B

                    Dim Itm As ListViewItem = ListView1.Items.Add(j)
                    Itm.UseItemStyleForSubItems = False
                    If Itm.SubItems.Count > 1 Then
                        Itm.SubItems(1).Text = ""
                    Else
                        Itm.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
                    End If
                    Itm.SubItems(1).BackColor = ColorTranslator.FromWin32(RGB(newCol(j).R, newCol(j).G, newCol(j).B))

                    j += 1
                End If
            Next

            ReDim col(newCol.Length - 1)

            col = newCol
            newCol = Nothing
            ' Combo entries are just the numbers 0 to n-1, so dropping the last entry keeps one
            ' entry per remaining colour.
            ComboBox1.Items.RemoveAt(ComboBox1.Items.Count - 1)
            ComboBox2.Items.RemoveAt(ComboBox2.Items.Count - 1)
            ComboBox3.Items.RemoveAt(ComboBox3.Items.Count - 1)
            ComboBox4.Items.RemoveAt(ComboBox4.Items.Count - 1)

            i = IND(0)

            ' If the deleted colour was the last one, the selection moves to the new last colour.
            ' With 4 colours, deleting 3 leaves col.Length at 3, so IND(0) becomes 2. Otherwise
            ' IND(0) now points at the colour that followed the deleted one.
            If i > col.Length - 1 Then
                IND(0) -= 1
                ListView1.Items(col.Length - 1).Selected = True
            End If

            ReDrawAll()
        ElseIf index = 5 Then
            ' Opened modeless with Show, unlike the modal dialogs above, so this method returns at
            ' once.
            frmAnalyse.Show()
        End If
    End Sub

End Class
