' Holds the palette and per-vehicle colour tables behind the main form and turns them into output:
' a text listing shown read-only in frmText, a raw byte file of the palette, and a colour-coded
' command list. The palette in col and the vehicle entries in CarInfo and CarInfo4 are form state
' shared by these routines. The export routines only read that state. C4Replace and C4Add rebuild
' or extend one four-colour entry from split text, clamping every index to the current palette, so
' col must be loaded before they run.
Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Цвета"
    Public Structure Colors
        Dim R As Byte
        Dim G As Byte
        Dim B As Byte
        Dim Delete As Byte
    End Structure
    ''' <summary>
    ''' Packs the palette three bytes per colour in B, G, R order, so colour i fills bytes i*3 to
    ''' i*3+2; with three colours the array has nine bytes and col(1) lands at 3 to 5. Delete is not
    ''' written. When col is Nothing no array is built and the function returns Nothing.
    ''' </summary>
    Public Function ColorsConvert() As Byte()
        If IsNothing(col) = False Then
            Dim arr(col.Length * 3 - 1) As Byte
            Dim i As Integer
            For i = 0 To col.Length - 1
                arr(i * 3) = col(i).B
                arr(i * 3 + 1) = col(i).G
                arr(i * 3 + 2) = col(i).R
            Next
            Return arr
        End If
    End Function
    ''' <summary>
    ''' Builds the listing as palette lines "R,G,B" numbered from 1, then a car section of names
    ''' followed by index pairs. The car4 section, with four indices per set, is added only when
    ''' FileFormat is "sa", and each section is closed by "end".
    ''' </summary>
    Private Sub outprintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outprintToolStripMenuItem.Click
        Dim i As Integer
        Dim t As String
        Dim txt As String = "#Файл создан программой Carcols Viewer by Lorin" & vbCrLf
        txt += "#" & Date.Now & vbCrLf & vbCrLf
        txt += "#Цвета" & vbCrLf & "col" & vbCrLf
        For i = 0 To col.Length - 1
            t = col(i).R & "," & col(i).G & "," & col(i).B & vbTab & vbTab & "#" & (i + 1)
            txt += t & vbCrLf
        Next
        txt += "end" & vbCrLf & vbCrLf & "#Двухцветный т.с" & vbCrLf & "car" & vbCrLf
        Dim b As Integer
        For i = 0 To CarInfo.Length - 1
            t = CarInfo(i).CarName & ", "
            For b = 0 To CarInfo(i).CarColors.Length - 1
                t += CarInfo(i).CarColors(b).Col1 & "," & CarInfo(i).CarColors(b).Col2
                If b < CarInfo(i).CarColors.Length - 1 Then t += ", "
            Next
            txt += t & vbCrLf
        Next
        If FileFormat = "sa" Then
            txt += "end" & vbCrLf & vbCrLf & "#Четырехцветные т.с" & vbCrLf & "car4" & vbCrLf
            For i = 0 To CarInfo4.Length - 1
                t = CarInfo4(i).CarName & ", "
                For b = 0 To CarInfo4(i).CarColors.Length - 1
                    t += CarInfo4(i).CarColors(b).Col1 & "," & CarInfo4(i).CarColors(b).Col2 & "," & CarInfo4(i).CarColors(b).Col3 & "," & CarInfo4(i).CarColors(b).Col4
                    If b < CarInfo4(i).CarColors.Length - 1 Then t += ", "
                Next
                txt += t & vbCrLf
            Next
        End If
        txt += "end" & vbCrLf & vbCrLf & "#Конец файла"
        frmText.TextBox1.Text = txt
        frmText.TextBox1.ScrollBars = ScrollBars.Both
        frmText.TextBox1.WordWrap = False
        frmText.TextBox1.ReadOnly = True
        frmText.Text = "Просмотр"
        frmText.ShowDialog()
    End Sub
#End Region
#Region "Выгрузка команд"
    ''' <summary>
    ''' Lists each row of ComArr whose first column is set, numbering only the shown rows, so
    ''' skipped rows leave no gaps. The text from column 1 is shaded pink when column 0 equals 0 and
    ''' pale green otherwise.
    ''' </summary>
    Private Sub ViewRunKeys_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewRunKeys.Click
        Dim i As Integer, n As Integer, it As ListViewItem
        Dim frm As New frmText
        frm.ListView1.Visible = True
        frm.TextBox1.Visible = False
        frm.ListView1.Columns.Add("№", 30, HorizontalAlignment.Left)
        frm.ListView1.Columns.Add("Команда", 330, HorizontalAlignment.Left)
        ' ComArr has two columns, so half its total length is the number of rows.
        For i = 0 To ComArr.Length / 2 - 1
            If IsNothing(ComArr(i, 0)) = False Then
                n += 1
                it = frm.ListView1.Items.Add(n)
                it.UseItemStyleForSubItems = False
                If it.SubItems.Count > 1 Then
                    it.SubItems(1).Text = ComArr(i, 1)
                Else
                    it.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, ComArr(i, 1)))
                End If
                If ComArr(i, 0) = 0 Then
                    it.SubItems(1).BackColor = System.Drawing.Color.Pink
                Else
                    it.SubItems(1).BackColor = System.Drawing.Color.PaleGreen
                End If
            End If
        Next
        frm.ShowDialog()
        frm.Dispose()
    End Sub
#End Region
#Region "Вытягивание цветов"
    Private Sub mnuExtractCS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExtractCS.Click
        ' Suggests the current file name with .sacs and writes the bytes from ColorsConvert with
        ' no header, so the file length is three times the palette size.
        Save.FileName = File & ".sacs"
        Save.Filter = "*.sacs|*.sacs"
        If Save.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim fs As New System.IO.FileStream(Save.FileName, System.IO.FileMode.Create)
            Dim bw As New System.IO.BinaryWriter(fs)
            bw.Write(ColorsConvert)
            fs.Close()
        End If
    End Sub
#End Region
#Region "Маш."
    Structure CarCol
        Dim Col1, Col2 As Integer
    End Structure
    Structure CarCol4
        Dim Col1, Col2, Col3, Col4 As Integer
    End Structure
    Structure Cars
        Dim CarName As String
        Dim CarColors() As CarCol
    End Structure
    Structure Cars4
        Dim CarName As String
        Dim CarColors() As CarCol4
    End Structure
    ''' <summary>
    ''' Rebuilds the sets of entry i from arr, skipping arr(0) and reading each following group of
    ''' four values as one set. The loop stops at arr.Length - 4, so only complete groups are read:
    ''' with nine items j takes 1 and 5, giving two sets, while with eight items only one set is
    ''' read and the last three values are dropped. If no group is read, a single zeroed set is left
    ''' in place.
    ''' </summary>
    Sub C4Replace(ByVal i As Integer, ByVal arr As String())
        On Error Resume Next
        CarInfo4(i).CarColors = Nothing
        Dim j, n As Integer, colc As String
        For j = 1 To arr.Length - 4 Step 4
            ReDim Preserve CarInfo4(i).CarColors(n)
            ' Each index is clamped to 0..col.Length-1; with 16 palette colours, 20 becomes 15 and
            ' -3 becomes 0.
            colc = Val(Trim(arr(j)))
            If colc < 0 Then colc = 0
            If colc > col.Length - 1 Then colc = col.Length - 1
            CarInfo4(i).CarColors(n).Col1 = colc
            colc = Val(Trim(arr(j + 1)))
            If colc < 0 Then colc = 0
            If colc > col.Length - 1 Then colc = col.Length - 1
            CarInfo4(i).CarColors(n).Col2 = colc
            colc = Val(Trim(arr(j + 2)))
            If colc < 0 Then colc = 0
            If colc > col.Length - 1 Then colc = col.Length - 1
            CarInfo4(i).CarColors(n).Col3 = colc
            colc = Val(Trim(arr(j + 3)))
            If colc < 0 Then colc = 0
            If colc > col.Length - 1 Then colc = col.Length - 1
            CarInfo4(i).CarColors(n).Col4 = colc
            n += 1
        Next
        If IsNothing(CarInfo4(i).CarColors) Then
            ReDim CarInfo4(i).CarColors(0)
        End If
    End Sub
    ''' <summary>
    ''' Parses groups exactly as C4Replace does, but appends after the existing sets, starting at
    ''' their current count, instead of clearing them first.
    ''' </summary>
    Sub C4Add(ByVal i As Integer, ByVal arr As String())
        On Error Resume Next
        Dim j As Integer, n As Integer = CarInfo4(i).CarColors.Length, colc As String
        For j = 1 To arr.Length - 4 Step 4
            ReDim Preserve CarInfo4(i).CarColors(n)
            colc = Val(Trim(arr(j)))
            If colc < 0 Then colc = 0
            If colc > col.Length - 1 Then colc = col.Length - 1
            CarInfo4(i).CarColors(n).Col1 = colc
            colc = Val(Trim(arr(j + 1)))
            If colc < 0 Then colc = 0
            If colc > col.Length - 1 Then colc = col.Length - 1
            CarInfo4(i).CarColors(n).Col2 = colc
            colc = Val(Trim(arr(j + 2)))
            If colc < 0 Then colc = 0
            If colc > col.Length - 1 Then colc = col.Length - 1
            CarInfo4(i).CarColors(n).Col3 = colc
            colc = Val(Trim(arr(j + 3)))
            If colc < 0 Then colc = 0
            If colc > col.Length - 1 Then colc = col.Length - 1
            CarInfo4(i).CarColors(n).Col4 = colc
            n += 1
        Next
    End Sub
    Public Function Car2Convert() As Byte()

    End Function
    Enum CarsVariants
        ColorsCar2
        ColorsCar4
    End Enum
#End Region
End Class
