' Handles the main form's context menus. Right-clicking a list or the colour group builds a
' frmPopUp menu and stores in popCl which menu it is, and the menu's ButtClick then passes the
' chosen index to the matching PopUp routine. PopUp2 works on the two-colour entries in CarInfo
' shown in List2 at IND(1), and PopUp3 on the four-colour entries in CarInfo4 shown in ListView3
' at IND(3). Both copy, show, replace or bulk-edit an entry written as one text line of a name
' followed by comma-separated colour numbers, reading edited text back from the shared tempstr
' after the frmText dialog closes. PopUp5 opens the colour picker or converts the RGB chosen in
' three combo boxes into other colour models.
Imports Carcols_Viewer.mdlColorsConverter

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu index 0 copies the current entry's text to the clipboard, 1 shows it read-only, 2 lets
    ''' the user edit it and applies the result, and 3 applies many lines at once. The text is the
    ''' name followed by each colour pair as "Col1,Col2", with the pairs joined by ", ", so a name
    ''' with pairs (1,2) and (3,4) gives "Name, 1,2, 3,4".
    ''' </summary>
    Public Sub PopUp2(ByVal index As Integer)
        Dim i As Integer, tempstr1, tempstr2 As String, ii As Integer, temp() As String, SearchR As Boolean
        Dim LV3 As ListViewItem, temp2() As String, ind2, ind3 As Integer, LV2 As ListViewItem
        Dim temp4(), temp5() As String, Fnd As Boolean, z As Integer, q As Integer, i1 As Integer, LV4 As ListViewItem
        If index = 0 Then
            tempstr1 = CarInfo(IND(1)).CarName & ", "
            For i = 0 To CarInfo(IND(1)).CarColors.Length - 1
                tempstr1 = tempstr1 & CarInfo(IND(1)).CarColors(i).Col1 & "," & CarInfo(IND(1)).CarColors(i).Col2
                ' The separator goes only between pairs, so there is no trailing ", ", and an
                ' entry with no colours yields just "Name, ".
                If i < CarInfo(IND(1)).CarColors.Length - 1 Then tempstr1 = tempstr1 & ", "
            Next
            Clipboard.SetText(tempstr1)
        ElseIf index = 1 Then
            tempstr1 = CarInfo(IND(1)).CarName & ", "
            For ii = 0 To CarInfo(IND(1)).CarColors.Length - 1
                tempstr1 = tempstr1 & CarInfo(IND(1)).CarColors(ii).Col1 & "," & CarInfo(IND(1)).CarColors(ii).Col2
                If ii < CarInfo(IND(1)).CarColors.Length - 1 Then tempstr1 = tempstr1 & ", "
            Next
            frmText.TextBox1.Text = tempstr1
            frmText.TextBox1.ReadOnly = True
            frmText.Text = "Просмотр"
            frmText.ShowDialog()
        ElseIf index = 2 Then
            ' From here on, any run-time error in this branch is skipped and execution continues
            ' with the next statement; the scroll step below relies on this when the match is the
            ' first row.
            On Error Resume Next
            tempstr1 = CarInfo(IND(1)).CarName & ", "
            For i = 0 To CarInfo(IND(1)).CarColors.Length - 1
                tempstr1 = tempstr1 & CarInfo(IND(1)).CarColors(i).Col1 & "," & CarInfo(IND(1)).CarColors(i).Col2
                If i < CarInfo(IND(1)).CarColors.Length - 1 Then tempstr1 = tempstr1 & ", "
            Next
            frmText.TextBox1.Text = tempstr1
            frmText.TextBox1.ReadOnly = False
            frmText.Text = "Заменить"
            frmText.ShowDialog()
            ' The edited text is read from tempstr, not from the text box, and anything after the
            ' first "#" is treated as a comment and dropped. Input that is only whitespace or has
            ' no comma leaves the entry untouched and also skips the final refresh.
            temp = Split(tempstr, "#", 2)
            tempstr = temp(0)
            If Trim(tempstr.Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")) = "" Then Exit Sub
            If InStr(tempstr, ",") = 0 Then Exit Sub
            temp = Split(tempstr, ",")
            ' The first field counts as colour data rather than a name when it round-trips through
            ' Val unchanged, starts with a digit, or is blank. For example, in "7,1, 3,3" the
            ' first field "7" gives Val 7 and CStr "7", so the whole line replaces the colours of
            ' the current entry.
            If CStr(Val(Trim(temp(0)))) = Trim(temp(0)) Or InStr("1234567890", Mid(Trim(temp(0)), 1, 1)) <> 0 Or Trim(temp(0)) = "" Then
                C2Replace(IND(1), temp)
                Call List2_SelectedIndexChanged(Nothing, Nothing)
            Else
                tempstr1 = temp(0)

                ' Matching is exact and case-sensitive against the untrimmed first field; if the
                ' name is the current entry's own name, only its colours are replaced.
                If tempstr1 = CarInfo(IND(1)).CarName Then
                    C2Replace(IND(1), temp)
                    Call List2_SelectedIndexChanged(Nothing, Nothing)
                Else
                    ' Exit For leaves ind2 on the first entry with that name; without a match
                    ' SearchR stays False and ind2 is reassigned below.
                    For ind2 = 0 To CarInfo.Length - 1
                        If CarInfo(ind2).CarName = tempstr1 Then
                            SearchR = True
                            Exit For
                        End If
                    Next ind2
                    If SearchR Then
                        If MsgBox("Вы ввели уже используемое название (" & Trim(temp(0)) & "). Заменить?" & vbCrLf & """Да"" - применить эти настройки для т.с. с заданным Вами названием" & vbCrLf & """Нет"" - применить эти настройки к текущему т.с. не меняя названия", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Замена параметров") = MsgBoxResult.Yes Then
                            C2Replace(ind2, temp)
                            ' Indexing List2 by ind2 assumes that list rows sit at the same
                            ' positions as CarInfo entries.
                            List2.Items(ind2).Selected = True
                            Call List2_SelectedIndexChanged(Nothing, Nothing)
                            ' The row above the match becomes the top row, so the match shows one
                            ' line down. When ind2 is 0, the lookup at -1 raises an error that On
                            ' Error Resume Next skips; LV2 stays Nothing and the first row is used
                            ' instead.
                            LV2 = List2.Items(ind2 - 1)
                            If IsNothing(LV2) Then LV2 = List2.Items(0)
                            List2.TopItem = LV2
                        Else
                            C2Replace(IND(1), temp)
                            Call List2_SelectedIndexChanged(Nothing, Nothing)
                        End If
                    Else
                        If MsgBox("Вы ввели не используемое название(" & Trim(temp(0)) & "). " & "Добавить новое т.с.?" & vbCrLf & """Да"" - добавить новое т.с. с заданным Вами названием" & vbCrLf & """Нет"" - применить эти настройки к текущему т.с. " & "не меняя названия", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Замена параметров") = MsgBoxResult.Yes Then
                            ' The new entry takes the old length as its index, so growing the
                            ' array by one and adding a row at the end of List2 keeps the two
                            ' aligned. The row's first column shows the 1-based number and its
                            ' second the trimmed name.
                            ind2 = CarInfo.Length
                            ReDim Preserve CarInfo(ind2)
                            CarInfo(ind2).CarName = Trim(temp(0))
                            LV2 = List2.Items.Add(List2.Items.Count + 1)
                            LV2.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, Trim(temp(0))))
                            C2Replace(ind2, temp)
                            LV2.Selected = True
                            Call List2_SelectedIndexChanged(Nothing, Nothing)
                            List2.TopItem = LV2
                        Else
                            C2Replace(IND(1), temp)
                            Call List2_SelectedIndexChanged(Nothing, Nothing)
                        End If
                    End If
                End If
            End If
        ElseIf index = 3 Then
            Fnd = False
            frmText.TextBox1.Text = ""
            frmText.TextBox1.ReadOnly = False
            frmText.Text = "Добавить/заменить несколько"
            frmText.ShowDialog()
            ' q starts at the current entry, so colour-only lines that come before any name line
            ' are added to the current entry.
            q = IND(1)
            temp5 = Split(tempstr, vbCrLf)
            ' On each line, everything from the first "#" on is dropped before parsing.
            For i1 = 0 To temp5.Length - 1
                temp2 = Split(temp5(i1), "#", 2)
                If Mid(temp2(0), 1, 1) = "#" Then temp2(0) = ""
                temp5(i1) = temp2(0)
            Next
            ' Each remaining line either names an entry or adds colours to the entry that q points
            ' at. A name line moves q to the matching entry, or, when none matches, the search
            ' loop leaves q at CarInfo.Length, which is exactly the index the appended entry
            ' receives. For example, "X, 1,1" followed by "2,2" with X absent appends X at index
            ' n, passes its fields to C2Replace(n), then passes the second line's fields to
            ' C2Add(n).
            For z = 0 To temp5.Length - 1
                ' Tabs become spaces and the line is trimmed, so blank lines and comment-only
                ' lines are skipped.
                temp5(z) = Trim(temp5(z).Replace(vbTab, " "))
                If temp5(z) <> "" Then
                    temp4 = Split(temp5(z), ",")
                    If CStr(Val(Trim(temp4(0)))) = Trim(temp4(0)) Or InStr("1234567890", Mid(Trim(temp4(0)), 1, 1)) <> 0 Or Trim(temp4(0)) = "" Then
                        C2Add(q, temp4)
                    Else
                        For q = 0 To CarInfo.Length - 1
                            If CarInfo(q).CarName = temp4(0) Then
                                Fnd = True
                                Exit For
                            End If
                        Next q
                        If Fnd Then
                            ' Name lines go through C2Replace, while colour-only lines go through
                            ' C2Add.
                            C2Replace(q, temp4)
                        Else
                            i1 = CarInfo.Length
                            ReDim Preserve CarInfo(i1)
                            CarInfo(i1).CarName = Trim(temp4(0))
                            LV2 = List2.Items.Add(List2.Items.Count + 1)
                            LV2.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, Trim(temp4(0))))
                            C2Replace(i1, temp4)
                        End If
                    End If
                End If
                ' Fnd is reset for every line so that one match does not mark later names as
                ' found.
                Fnd = False
            Next 'z
        End If
        ' Refreshes the view of the selected List2 row after every branch except the early exits
        ' in the replace branch.
        Call List2_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Follows the same flow as PopUp2, but for the four-colour entries in CarInfo4 and ListView3
    ''' at IND(3), with each colour written as "Col1,Col2,Col3,Col4"; one colour (1,2,3,4) gives
    ''' "Name, 1,2,3,4". Replace and bulk lines go through C4Replace and C4Add.
    ''' </summary>
    Public Sub PopUp3(ByVal index As Integer)
        Dim i As Integer, tempstr1, tempstr2 As String, ii As Integer, temp() As String, SearchR As Boolean
        Dim LV3 As ListViewItem, temp2() As String, ind2, ind3 As Integer, LV2 As ListViewItem
        Dim temp4(), temp5() As String, Fnd As Boolean, z As Integer, q As Integer, i1 As Integer, LV4 As ListViewItem
        If index = 0 Then
            tempstr1 = CarInfo4(IND(3)).CarName & ", "
            For i = 0 To CarInfo4(IND(3)).CarColors.Length - 1
                tempstr1 = tempstr1 & CarInfo4(IND(3)).CarColors(i).Col1 & "," & CarInfo4(IND(3)).CarColors(i).Col2 & "," & CarInfo4(IND(3)).CarColors(i).Col3 & "," & CarInfo4(IND(3)).CarColors(i).Col4
                If i < CarInfo4(IND(3)).CarColors.Length - 1 Then tempstr1 = tempstr1 & ", "
            Next
            Clipboard.SetText(tempstr1)
        ElseIf index = 1 Then
            tempstr1 = CarInfo4(IND(3)).CarName & ", "
            For ii = 0 To CarInfo4(IND(3)).CarColors.Length - 1
                tempstr1 = tempstr1 & CarInfo4(IND(3)).CarColors(ii).Col1 & "," & CarInfo4(IND(3)).CarColors(ii).Col2 & "," & CarInfo4(IND(3)).CarColors(ii).Col3 & "," & CarInfo4(IND(3)).CarColors(ii).Col4
                If ii < CarInfo4(IND(3)).CarColors.Length - 1 Then tempstr1 = tempstr1 & ", "
            Next
            frmText.TextBox1.Text = tempstr1
            frmText.TextBox1.ReadOnly = True
            frmText.Text = "Просмотр"
            frmText.ShowDialog()
        ElseIf index = 2 Then
            ' Same error skipping as PopUp2, which also covers the row lookup at ind2 - 1 when the
            ' match is the first row.
            On Error Resume Next
            tempstr1 = CarInfo4(IND(3)).CarName & ", "
            For i = 0 To CarInfo4(IND(3)).CarColors.Length - 1
                tempstr1 = tempstr1 & CarInfo4(IND(3)).CarColors(i).Col1 & "," & CarInfo4(IND(3)).CarColors(i).Col2 & "," & CarInfo4(IND(3)).CarColors(i).Col3 & "," & CarInfo4(IND(3)).CarColors(i).Col4
                If i < CarInfo4(IND(3)).CarColors.Length - 1 Then tempstr1 = tempstr1 & ", "
            Next
            frmText.TextBox1.Text = tempstr1
            frmText.TextBox1.ReadOnly = False
            frmText.Text = "Заменить"
            frmText.ShowDialog()
            temp = Split(tempstr, "#", 2)
            tempstr = temp(0)
            If Trim(tempstr.Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")) = "" Then Exit Sub
            If InStr(tempstr, ",") = 0 Then Exit Sub
            temp = Split(tempstr, ",")
            ' Same numeric-or-blank test for the first field as in PopUp2; such a line replaces
            ' the current entry's colours.
            If CStr(Val(Trim(temp(0)))) = Trim(temp(0)) Or InStr("1234567890", Mid(Trim(temp(0)), 1, 1)) <> 0 Or Trim(temp(0)) = "" Then
                C4Replace(IND(3), temp)
                Call ListView3_SelectedIndexChanged(Nothing, Nothing)
            Else
                tempstr1 = temp(0)

                If tempstr1 = CarInfo4(IND(3)).CarName Then
                    C4Replace(IND(3), temp)
                    Call ListView3_SelectedIndexChanged(Nothing, Nothing)
                Else
                    For ind2 = 0 To CarInfo4.Length - 1
                        If CarInfo4(ind2).CarName = tempstr1 Then
                            SearchR = True
                            Exit For
                        End If
                    Next ind2
                    If SearchR Then
                        If MsgBox("Вы ввели уже используемое название (" & Trim(temp(0)) & ")." & " Заменить?" & vbCrLf & """Да"" - применить эти настройки для т.с. " & "с заданным Вами названием" & vbCrLf & """Нет"" - применить эти настройки к " & "текущему т.с. не меняя названия", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Замена параметров") = MsgBoxResult.Yes Then
                            C4Replace(ind2, temp)
                            ' Selecting by ind2 assumes ListView3 rows line up with CarInfo4
                            ' entries, which the append steps keep true.
                            ListView3.Items(ind2).Selected = True
                            Call ListView3_SelectedIndexChanged(Nothing, Nothing)
                            LV2 = ListView3.Items(ind2 - 1)
                            If IsNothing(LV2) Then LV2 = ListView3.Items(0)
                            ListView3.TopItem = LV2
                        Else
                            C4Replace(IND(3), temp)
                            Call ListView3_SelectedIndexChanged(Nothing, Nothing)
                        End If
                    Else
                        If MsgBox("Вы ввели не используемое название(" & Trim(temp(0)) & "). " & "Добавить новое т.с.?" & vbCrLf & """Да"" - добавить новое т.с. с заданным Вами названием" & vbCrLf & """Нет"" - применить эти настройки к текущему т.с. " & "не меняя названия", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Замена параметров") = MsgBoxResult.Yes Then
                            ind2 = CarInfo4.Length
                            ' Appends at the old length, matching the row added at the end of
                            ' ListView3.
                            ReDim Preserve CarInfo4(ind2)
                            CarInfo4(ind2).CarName = Trim(temp(0))
                            LV2 = ListView3.Items.Add(ListView3.Items.Count + 1)
                            LV2.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, Trim(temp(0))))
                            C4Replace(ind2, temp)
                            LV2.Selected = True
                            Call ListView3_SelectedIndexChanged(Nothing, Nothing)
                            ListView3.TopItem = LV2
                        Else
                            C4Replace(IND(3), temp)
                            Call ListView3_SelectedIndexChanged(Nothing, Nothing)
                        End If
                    End If
                End If
            End If
        ElseIf index = 3 Then
            Fnd = False
            frmText.TextBox1.Text = ""
            frmText.TextBox1.ReadOnly = False
            frmText.Text = "Добавить/заменить несколько"
            frmText.ShowDialog()
            ' As in PopUp2, q tracks the target entry: the current one at first, then the last
            ' named one. A missing name leaves q at CarInfo4.Length, the index of the entry
            ' appended for it.
            q = IND(3)
            temp5 = Split(tempstr, vbCrLf)
            For i1 = 0 To temp5.Length - 1
                temp2 = Split(temp5(i1), "#", 2)
                If Mid(temp2(0), 1, 1) = "#" Then temp2(0) = ""
                temp5(i1) = temp2(0)
            Next
            For z = 0 To temp5.Length - 1
                temp5(z) = Trim(temp5(z).Replace(vbTab, " "))
                If temp5(z) <> "" Then
                    temp4 = Split(temp5(z), ",")
                    If CStr(Val(Trim(temp4(0)))) = Trim(temp4(0)) Or InStr("1234567890", Mid(Trim(temp4(0)), 1, 1)) <> 0 Or Trim(temp4(0)) = "" Then
                        C4Add(q, temp4)
                    Else
                        For q = 0 To CarInfo4.Length - 1
                            If CarInfo4(q).CarName = temp4(0) Then
                                Fnd = True
                                Exit For
                            End If
                        Next q
                        If Fnd Then
                            C4Replace(q, temp4)
                        Else
                            i1 = CarInfo4.Length
                            ReDim Preserve CarInfo4(i1)
                            CarInfo4(i1).CarName = Trim(temp4(0))
                            LV4 = ListView3.Items.Add(ListView3.Items.Count + 1)
                            LV4.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, Trim(temp4(0))))
                            C4Replace(i1, temp4)
                        End If
                    End If
                End If
                ' Reset for every line so that one match does not carry over to later names.
                Fnd = False
            Next z
        End If
        ' Refreshes the selected ListView3 row except after the early exits in the replace branch.
        Call ListView3_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Index 0 opens a new frmColors dialog, whose ButtClick sets the RGB combo boxes; index 1
    ''' reads those boxes and shows the same colour in other models.
    ''' </summary>
    Public Sub PopUp5(ByVal index As Integer)
        If index = 0 Then
            Fcolors = New frmColors
            Fcolors.ShowDialog()
        ElseIf index = 1 Then
            Dim colorRGB As RGBType
            With colorRGB
                ' Each channel value is the selected index of its combo box, so the box positions
                ' double as channel values, and a box with no selection gives -1.
                .R = lr1.SelectedIndex
                .G = lg1.SelectedIndex
                .B = lb1.SelectedIndex
            End With
            Dim colorCMY As CMY = RGBToCMY(colorRGB)
            Dim colorCMYK As CMYK = RGBToCMYK(colorRGB)
            Dim colorYUV As YUV = RGBToYUV(colorRGB)
            Dim colorYIQ As YIQ = RGBToYIQ(colorRGB)
            Dim colorHex As String = RGBToHex(colorRGB)
            Dim colorDec As long = RGBToDec(colorRGB)
            Dim colorHexVB As String = RGBToHexVB(colorRGB)
            ' The message lists CMY, CMYK, YUV and YIQ, then the decimal and hex values, one model
            ' per line with tab-separated components.
            dim fullstr as string = "CMY :" & vbTab & _
                        "C="  & CStr(colorCMY.C) & vbTab & _
                        "M="  & CStr(colorCMY.M) & vbTab & _
                        "Y="  & CStr(colorCMY.Y) & vbCrLf & _
                                "CMYK :" & vbTab & _
                                "C="  & CStr(colorCMYK.C) & vbTab & _
                                "M="  & CStr(colorCMYK.M) & vbTab & _
                                "Y="  & CStr(colorCMYK.Y) & vbTab & _
                                "K="  & CStr(colorCMYK.K) & vbCrLf & _
                                "YUV :" & vbTab & _
                                "Y="  & CStr(colorYUV.Y) & vbTab &  _
                                "U="  & CStr(colorYUV.U) & vbTab &  _
                                "V="  & CStr(colorYUV.V) & vbCrLf & _
                                "YIQ :" & vbTab & _
                                "Y="  & CStr(colorYIQ.Y) & vbTab &  _
                                "I="  & CStr(colorYIQ.I) & vbTab &  _
                                "Q="  & CStr(colorYIQ.Q) & vbCrLf & _
                                "Dec :" & vbTab &  CStr(colorDec) & vbCrLf & _
                                "HEX :" & vbTab &  colorHex & vbCrLf
            MsgBox(fullstr)
        End If
    End Sub

    ''' <summary>
    ''' FinalizeWork runs before the chosen action, so it happens ahead of any dialog the action
    ''' opens. popCl, set when the menu was built, picks the routine; resetting it to 0 means a
    ''' later click matches no case until a new menu is built.
    ''' </summary>
    Private Sub Mpopup_ButtClick(ByVal index As Integer) Handles Mpopup.ButtClick
        Mpopup.FinalizeWork()
        Select Case popCl
            Case 1
                Call PopUp1(index)
            Case 2
                Call PopUp2(index)
            Case 3
                Call PopUp3(index)
            Case 5
                Call PopUp5(index)
        End Select
        popCl = 0
    End Sub

    ''' <summary>
    ''' Channels are applied through SelectedIndex, matching how PopUp5 reads them back as values.
    ''' </summary>
    Private Sub Fcolors_ButtClick(ByVal Out As frmColors.RGBType) Handles Fcolors.ButtClick
        lb1.SelectedIndex = Out.B
        lr1.SelectedIndex = Out.R
        lg1.SelectedIndex = Out.G
    End Sub

    Private Sub Group1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Group1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Mpopup = New frmPopUp
            ' The item order sets the index PopUp5 receives: 0 opens the picker and 1 shows the
            ' conversions.
            Mpopup.AddNewItem("Конвертор цветов (в RGB)")
            Mpopup.AddNewItem("Конвертор цветов (из RGB)")
            ' The click point is relative to the group, so the form's location plus constant
            ' offsets are added to place the menu.
            Mpopup.Initialize(e.X + Me.Location.X + 11, e.Y + Me.Location.Y + 318)
            popCl = 5
        End If
    End Sub

    Private Sub ListView3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView3.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Mpopup = New frmPopUp
            ' The four items are in the order PopUp3 expects for its indexes 0 to 3.
            Mpopup.AddNewItem("Скопировать в буфер")
            Mpopup.AddNewItem("Показать в виде строки")
            Mpopup.AddNewItem("Заменить строкой")
            Mpopup.AddNewItem("Добавить/заменить несколько")
            Mpopup.Initialize(e.X + Me.Location.X + 192, e.Y + Me.Location.Y + 318)
            popCl = 3
        End If
    End Sub

    ''' <summary>
    ''' Runs on every activation of the main form, whether or not a menu is open.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Mpopup.FinalizeWork()
    End Sub
End Class
