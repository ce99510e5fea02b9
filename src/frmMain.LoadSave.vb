' Loads and saves a plain-text vehicle colour table for the main form, and keeps the form's lists
' in step with it. LoadFile reads sections opened by the lines col, car and car4 and closed by
' end. It skips blank lines and lines starting with #, and fills the shared arrays col, CarInfo
' and CarInfo4 together with ListView1, List2, ListView3 and the four colour combo boxes.
' SaveFileNew writes those arrays back to NewFile in the same section layout, adding the car4
' section only when the loader set FileFormat to "sa". ReDrawAll, Rebuilt1, C2Replace and C2Add
' all index col or CarInfo, so they rely on LoadFile having filled them first.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Загрузка цветов
    Private Function LoadFile() As Boolean
        Dim i As Integer, n As Integer, n4 As Integer
        Dim f As Integer, j As Integer
        Dim data As String
        Dim [char] As String
        Dim r() As String
        Dim v As Integer
        Dim li As ListViewItem
        Dim [type] As Byte, LineData As String

        ' The lists are emptied first so that a second load replaces what the previous file put
        ' there instead of adding to it.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox4.Items.Clear()
        ListView1.Items.Clear()
        List2.Items.Clear()
        ListView3.Items.Clear()
        Try
            LineData = ""
            f = FreeFile()
            ' Each array is reset to a single default element before reading, and IND is reset to
            ' eleven default entries.
            ReDim col(0)
            ReDim CarInfo(0)
            ReDim CarInfo(0).CarColors(0)
            ReDim CarInfo4(0)
            ReDim CarInfo4(0).CarColors(0)
            ReDim IND(10)
            ' FileFormat stays empty and GroupBox2 stays disabled unless a car4 header is met;
            ' SaveFileNew checks the same value to decide whether to write a car4 section.
            FileFormat = ""
            GroupBox2.Enabled = False
            FileOpen(f, File, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)
            While Not EOF(f)
                data = LineInput(f)
                data = Trim(data)
                If data = "" Then Continue While
                ' A line whose first character is # is a comment and is skipped whole; only a line
                ' exactly equal to a header word switches sections.
                [char] = Mid(data, 1, 1)
                If [char] <> "#" Then
                    ' [type] keeps its value from line to line, so each data line is parsed by the
                    ' section opened last; after end, or before any header, [type] is 0 and data
                    ' lines are ignored.
                    Select Case data
                        Case "col" : [type] = 1
                        Case "car" : [type] = 2
                        Case "car4"
                            FileFormat = "sa"
                            GroupBox2.Enabled = True
                            [type] = 3
                        Case "end" : [type] = 0
                        Case Else
                            Select Case [type]
                                Case 1
                                    ReDim Preserve col(i)
                                    ' Dots become commas so that 10.20.30 splits the same way as
                                    ' 10,20,30; with the limit of 3, anything after the second
                                    ' comma stays in r(2), and Val reads only its leading number.
                                    data = Replace(data, ".", ",")
                                    r = Split(data, ",", 3)
                                    col(i).R = Val(r(0))
                                    col(i).G = Val(r(1))
                                    col(i).B = Val(r(2))
                                    li = ListView1.Items.Add(i)
                                    ' The row shows its index in the first column and the colour
                                    ' as the background of the second sub-item, which only works
                                    ' with UseItemStyleForSubItems turned off.
                                    li.UseItemStyleForSubItems = False
                                    If li.SubItems.Count > 1 Then
                                        li.SubItems(1).Text = ""
                                    Else
                                        li.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
                                    End If
                                    li.SubItems(1).BackColor = ColorTranslator.FromWin32(RGB(col(i).R, col(i).G, col(i).B))
                                    i = i + 1
                                Case 2
                                    ReDim Preserve CarInfo(n)
                                    ' A car line is a name followed by pairs of colour indices,
                                    ' e.g. admiral, 34,34, 35,35 splits into five parts and Val
                                    ' ignores the leading spaces.
                                    r = Split(data, ",")
                                    CarInfo(n).CarName = r(0)
                                    ' A car whose line has no pairs still keeps this one default
                                    ' pair.
                                    ReDim Preserve CarInfo(n).CarColors(0)
                                    li = List2.Items.Add(n + 1)
                                    If li.SubItems.Count > 1 Then
                                        li.SubItems(1).Text = CarInfo(n).CarName
                                    Else
                                        li.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, CarInfo(n).CarName))
                                    End If
                                    v = 0
                                    ' With five parts the loop runs for j = 1 and 3 and gives two
                                    ' pairs; CarColors grows only while another full pair follows,
                                    ' and an unpaired trailing value is dropped.
                                    For j = 1 To r.Length - 2 Step 2
                                        CarInfo(n).CarColors(v).Col1 = Val(r(j))
                                        CarInfo(n).CarColors(v).Col2 = Val(r(j + 1))
                                        v = v + 1
                                        If j + 2 <= r.Length - 2 Then ReDim Preserve CarInfo(n).CarColors(v)
                                    Next
                                    n = n + 1
                                Case 3
                                    ReDim Preserve CarInfo4(n4)
                                    r = Split(data, ",")
                                    CarInfo4(n4).CarName = r(0)
                                    ReDim Preserve CarInfo4(n4).CarColors(0)
                                    li = ListView3.Items.Add(n4 + 1)
                                    If li.SubItems.Count > 1 Then
                                        li.SubItems(1).Text = CarInfo4(n4).CarName
                                    Else
                                        li.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, CarInfo4(n4).CarName))
                                    End If
                                    v = 0
                                    ' Four-colour lines use the same layout in groups of four;
                                    ' with nine parts the loop runs for j = 1 and 5.
                                    For j = 1 To r.Length - 4 Step 4
                                        CarInfo4(n4).CarColors(v).Col1 = Val(r(j))
                                        CarInfo4(n4).CarColors(v).Col2 = Val(r(j + 1))
                                        CarInfo4(n4).CarColors(v).Col3 = Val(r(j + 2))
                                        CarInfo4(n4).CarColors(v).Col4 = Val(r(j + 3))
                                        v = v + 1
                                        If j + 4 <= r.Length - 4 Then ReDim Preserve CarInfo4(n4).CarColors(v)
                                    Next
                                    n4 = n4 + 1
                            End Select
                    End Select
                End If
            End While

            ' Each combo box lists the indices 0 to col.Length - 1, so its SelectedIndex can be
            ' used directly as an index into col, as ReDrawAll does.
            For j = 0 To col.Length - 1
                ComboBox1.Items.Add(j)
                ComboBox2.Items.Add(j)
                ComboBox3.Items.Add(j)
                ComboBox4.Items.Add(j)
            Next

            ' If the file gave no car or colour lines, these lists are empty and the selection
            ' throws; the Catch then closes the file and returns False without setting Loaded.
            List2.Items(0).Selected = True
            ListView1.Items(0).Selected = True
            FileClose(f)
            Loaded = True
            LoadFile = True
            Me.Text = File & "      [Carcols Viewer by DALVITIX]"
        Catch
            FileClose(f)
            LoadFile = False
        End Try
    End Function

    'Сохранение
    Private Function SaveFile() As Boolean
        Dim t As Byte
        Dim [char] As String
        Dim f As Integer
        Dim d As String
        Dim d_ As String
        Dim r As String
        Dim i, n As Integer

        f = FreeFile()
        Dim tempstr As String = ""
        Try
            FileOpen(f, File, OpenMode.Input, OpenAccess.Read, OpenShare.LockWrite)
            While Not EOF(f)
                d = LineInput(f)
                d = Trim(d)
                If d = "" Then Continue While
                [char] = Mid(d, 1, 1)
                If [char] <> "#" Then
                    Select Case d
                        Case "col" : t = 1
                        Case "car" : t = 2
                        Case "car4" : t = 3
                        Case "end" : t = 0
                        Case Else
                            Select Case t
                                Case 1
                                    d = "col" & vbNewLine
                                    For i = 0 To col.Length - 1
                                        d_ = col(i).R & "," & col(i).G & "," & col(i).B
                                        d = d & d_ & vbNewLine
                                    Next
                                    d = d & vbNewLine & "end"
                                    t = 0
                                    tempstr = tempstr & vbNewLine & d
                                Case 2
                                    d = vbNewLine & vbNewLine & "car" & vbNewLine
                                    For i = 0 To CarInfo.Length - 1
                                        d_ = CarInfo(i).CarName
                                        For n = 0 To CarInfo(i).CarColors.Length - 1
                                            r = d_ & ", " & CarInfo(i).CarColors(n).Col1 & "," & CarInfo(i).CarColors(n).Col2
                                            d_ = r
                                        Next
                                        d = d & d_ & vbNewLine
                                    Next
                                    d = d & vbNewLine & "end"
                                    t = 0
                                    tempstr = tempstr & d
                            End Select
                    End Select
                Else
                    If tempstr = "" Then
                        tempstr = d
                    Else
                        tempstr = tempstr & vbNewLine & d
                    End If
                End If
            End While
            FileClose(f)
            SaveFile = True
        Catch
            SaveFile = False
        End Try
        MsgBox(tempstr)
    End Function

    Private Function SaveFileNew() As Boolean
        Dim f As Integer
        Dim t, n, c As Integer
        Dim tmp As String
        Dim txt, txt_ As String
        Try
            ' The whole file is built in memory, and NewFile is opened only after building
            ' succeeds, so an exception while building leaves it untouched.
            tmp = "#Файл создан программой Carcols Viewer by DALVITIX" & vbNewLine
            tmp &= "#" & DateTime.Now & vbNewLine & vbNewLine
            tmp &= "#Цвета" & vbNewLine & "col" & vbNewLine
            For i = 0 To col.Length - 1
                ' Each colour line carries its 1-based number as a trailing # note after two tabs.
                txt = col(i).R & "," & col(i).G & "," & col(i).B & vbTab & vbTab & "#" & (i + 1)
                tmp &= txt & vbNewLine
            Next
            tmp &= "end" & vbNewLine & vbNewLine & "#Двухцветный т.с" & vbNewLine & "car" & vbNewLine
            For i = 0 To CarInfo.Length - 1
                ' Car lines are written as the name followed by pairs joined with ", ", which is
                ' the layout LoadFile splits on commas.
                txt = CarInfo(i).CarName & ", "
                For c = 0 To CarInfo(i).CarColors.Length - 1
                    txt &= CarInfo(i).CarColors(c).Col1 & "," & CarInfo(i).CarColors(c).Col2
                    If c < CarInfo(i).CarColors.Length - 1 Then txt &= ", "
                Next
                tmp &= txt & vbNewLine
            Next
            ' When car4 follows, the end written here closes the car section; otherwise the end
            ' added at the bottom closes it.
            If FileFormat = "sa" Then
                tmp &= "end" & vbNewLine & vbNewLine & "#Четырехцветные т.с" & vbNewLine & "car4" & vbNewLine
                For i = 0 To CarInfo4.Length - 1
                    txt = CarInfo4(i).CarName & ", "
                    For c = 0 To CarInfo4(i).CarColors.Length - 1
                        txt_ = CarInfo4(i).CarColors(c).Col1 & "," & CarInfo4(i).CarColors(c).Col2 & "," & CarInfo4(i).CarColors(c).Col3 & "," & CarInfo4(i).CarColors(c).Col4
                        txt &= txt_
                        If c < CarInfo4(i).CarColors.Length - 1 Then txt &= ", "
                    Next
                    tmp &= txt & vbNewLine
                Next
            End If
            tmp &= "end" & vbNewLine & vbNewLine & "#Конец файла"
            f = FreeFile()
            FileOpen(f, NewFile, OpenMode.Output, OpenAccess.Write, OpenShare.LockReadWrite)
            Print(f, tmp)
            FileClose(f)
            ' After a successful write, File points at the new path, so later code that uses File
            ' works on the saved copy.
            File = NewFile
            SaveFileNew = True
        Catch
            SaveFileNew = False
        End Try
    End Function

    ''' <summary>
    ''' Removes at most one ch from each end and then trims spaces, e.g. ",12,34," becomes "12,34";
    ''' spaces are not removed first, so " ,12" keeps its comma.
    ''' </summary>
    Private Function MyTrim(ByVal str As String, Optional ByVal ch As String = ",") As String
        If Mid(str, 1, 1) = ch Then
            str = Mid(str, 2)
        End If
        If Mid(str, Len(str), 1) = ch Then str = Mid(str, 1, Len(str) - 1)
        Return Trim(str)
    End Function

    ''' <summary>
    ''' Swaps characters one at a time, so R1 matches only when it is a single character; LoadFile's
    ''' Replace call resolves to this class member.
    ''' </summary>
    Private Function Replace(ByVal str As String, ByVal R1 As String, ByVal R2 As String) As String
        Dim t As String = ""
        Dim s As String
        For i = 1 To Len(str)
            s = Mid(str, i, 1)
            If s = R1 Then s = R2
            t = t & s
        Next
        Return t
    End Function

    ''' <summary>
    ''' Disables the colour and car editing controls; UnLockAll re-enables the same five.
    ''' </summary>
    Private Sub LockAll()
        Group1.Enabled = False
        CarSett.Enabled = False
        ListView1.Enabled = False
        ListView2.Enabled = False
        GroupBox1.Enabled = False
    End Sub

    Private Sub UnLockAll()
        Group1.Enabled = True
        CarSett.Enabled = True
        ListView1.Enabled = True
        ListView2.Enabled = True
        GroupBox1.Enabled = True
    End Sub

    Public Sub ReDrawAll()
        ' Needs a selection in both ComboBox1 and ComboBox2, because an index of -1 is outside
        ' col.
        ' The palette analysis may shrink the palette under the selected colour.
        If IND(0) > col.Length - 1 Then IND(0) = col.Length - 1
        PictureBox1.BackColor = ColorTranslator.FromWin32(RGB(col(IND(0)).R, col(IND(0)).G, col(IND(0)).B))
        ' Tag 2 means the two-colour list is in use, so its selection handler is re-run with empty
        ' arguments to repaint; any other tag refreshes the four-colour list instead.
        If ListView2.Tag = 2 Then
            List2_SelectedIndexChanged(Nothing, Nothing)
        Else
            ListView3_SelectedIndexChanged(Nothing, Nothing)
        End If
        Dim t As Integer = ComboBox1.SelectedIndex
        PictureBox2.BackColor = ColorTranslator.FromWin32(RGB(col(t).R, col(t).G, col(t).B))
        t = ComboBox2.SelectedIndex
        PictureBox3.BackColor = ColorTranslator.FromWin32(RGB(col(t).R, col(t).G, col(t).B))
    End Sub

    ''' <summary>
    ''' Rebuilds the colour list with the colour as the whole row's background, unlike LoadFile,
    ''' which colours only the second sub-item.
    ''' </summary>
    Private Sub Rebuilt1()
        ListView1.Items.Clear()
        Dim num As Integer
        Dim val As Integer
        Dim nd As ListViewItem
        For i = 0 To col.Length - 1
            ' Only colours whose Delete is 0 get a row, numbered in sequence, so with col(1)
            ' marked the rows 0 and 1 show col(0) and col(2).
            val = col(i).Delete
            If val = 0 Then
                nd = ListView1.Items.Add(num)
                If nd.SubItems.Count > 1 Then
                    nd.SubItems(1).Text = ""
                Else
                    nd.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ""))
                End If
                nd.BackColor = ColorTranslator.FromWin32(RGB(col(i).R, col(i).G, col(i).B))
                ' The text colour is the RGB inverse of the background, e.g. (200,30,0) gives
                ' (55,225,255), so the number stays readable.
                nd.ForeColor = ColorTranslator.FromWin32(RGB(255 - col(i).R, 255 - col(i).G, 255 - col(i).B))
                num = num + 1
            End If
        Next
        ' Selecting item 0 throws when every colour is marked and no rows were added.
        ListView1.Items(0).Selected = True
    End Sub

    Public Sub C2Replace(ByVal i As Integer, ByVal arr() As String)
        ' With On Error Resume Next, a statement that fails is skipped instead of raising an error
        ' to the caller.
        On Error Resume Next
        Dim c As Integer, nV As Integer
        Dim t As String
        ' Drops the car's current pairs and rebuilds them from arr, which follows the loader's
        ' layout with arr(0) as the name, so pairs start at index 1.
        ReDim CarInfo(i).CarColors(0)
        For c = 1 To arr.Length - 2 Step 2
            ReDim Preserve CarInfo(i).CarColors(nV)
            t = Val(arr(c))
            ' Each index is clamped into 0 to col.Length - 1; with 64 colours, 70 becomes 63 and
            ' -3 becomes 0.
            If t < 0 Then t = 0
            If t > col.Length - 1 Then t = col.Length - 1
            CarInfo(i).CarColors(nV).Col1 = t
            t = Val(arr(c + 1))
            If t < 0 Then t = 0
            If t > col.Length - 1 Then t = col.Length - 1
            CarInfo(i).CarColors(nV).Col2 = t
            nV = nV + 1
        Next
        If IsNothing(CarInfo(i).CarColors) Then
            ReDim Preserve CarInfo(i).CarColors(0)
        End If
    End Sub

    Public Sub C2Add(ByVal i As Integer, ByVal arr() As String)
        On Error Resume Next
        ' New pairs go after the existing ones: a car with two pairs that is given two more gets
        ' them at indices 2 and 3, with the same clamping as C2Replace.
        Dim all As Integer = CarInfo(i).CarColors.Length
        Dim c As Integer
        Dim t As String
        For c = 1 To arr.Length - 2 Step 2
            ReDim Preserve CarInfo(i).CarColors(all)
            t = Val(arr(c))
            If t < 0 Then t = 0
            If t > col.Length - 1 Then t = col.Length - 1
            CarInfo(i).CarColors(all).Col1 = t
            t = Val(arr(c + 1))
            If t < 0 Then t = 0
            If t > col.Length - 1 Then t = col.Length - 1
            CarInfo(i).CarColors(all).Col2 = t
            all = all + 1
        Next
    End Sub

End Class
