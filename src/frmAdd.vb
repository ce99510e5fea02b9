''' <summary>
''' Dialog that collects a name and palette color indices for a new two-color or four-color entry
''' and reports the outcome through the Clicked event. The caller first calls GetColors with the
''' variant, which resets the entry, fills the combo boxes with indices into frmMain.col, shows the
''' form and stores the variant in C. On OK the name is validated and checked for duplicates, then
''' Car2 or Car4 is filled and Clicked fires with OK, so the subscriber reads the matching field
''' only after that. The Cancel button and closing the form both fire Clicked with Cancel.
''' </summary>
Public Class frmAdd
  Public Enum AddButtons As Integer
    Cancel = 0
    OK = 1
  End Enum
  Public Delegate Sub ClickedEventHandler(ByVal Button As AddButtons, ByVal Format As frmMain.CarsVariants)
  Public Event Clicked As ClickedEventHandler
  Public Car2 As frmMain.Cars
  Public Car4 As frmMain.Cars4

#Region " Обработка названия "
  ''' <summary>
  ''' Characters allowed while typing; ch is the subset allowed as the first character.
  ''' </summary>
  Const chars = "qwertyuiopasdfghjklzxcvbnmQWERTYUIOPASDFGHJKLZXCVBNM1234567890"
  Const ch = "qwertyuiopasdfghjklzxcvbnmQWERTYUIOPASDFGHJKLZXCVBNM"
#End Region 'Обработка названия

#Region " Получение тип(2/4цвета или машина/мотоцикл) и списка цветов "

  ''' <summary>
  ''' Variant chosen in GetColors; it decides which entry OK fills and is passed back with every
  ''' Clicked event.
  ''' </summary>
  Dim C As frmMain.CarsVariants

  Sub GetColors(ByVal Colors As frmMain.CarsVariants)
    ' Each call starts the entry with exactly one color record, index 0, which cmdOk_Click fills.
    Car2.CarColors = New frmMain.CarCol(0) {}
    Car4.CarColors = New frmMain.CarCol4(0) {}
    ComboBox1.Items.Clear()
    ComboBox2.Items.Clear()
    ComboBox3.Items.Clear()
    ComboBox4.Items.Clear()
    TextBox1.Text = ""
    ' Items are added in palette order, so a combo's SelectedIndex is also the index into
    ' frmMain.col.
    For i As Integer = 0 To frmMain.col.Length - 1
      ComboBox1.Items.Add(i)
      ComboBox2.Items.Add(i)
      ComboBox3.Items.Add(i)
      ComboBox4.Items.Add(i)
    Next
    PictureBox2.BackColor = Color.Transparent
    PictureBox3.BackColor = Color.Transparent
    PictureBox4.BackColor = Color.Transparent
    PictureBox5.BackColor = Color.Transparent
    ' After Clear the index is -1, so setting 0 fires SelectedIndexChanged and paints the preview
    ' boxes; frmMain.col must have at least one color or this assignment throws.
    ComboBox1.SelectedIndex = 0
    ComboBox2.SelectedIndex = 0
    ComboBox3.SelectedIndex = 0
    ComboBox4.SelectedIndex = 0
    Me.Show()
    C = Colors
    Select Case C
      Case frmMain.CarsVariants.ColorsCar2
        ComboBox3.Enabled = False
        ComboBox4.Enabled = False
        ' Selecting index 0 above painted these previews, so the two-color case clears them again.
        PictureBox4.BackColor = Color.Transparent
        PictureBox5.BackColor = Color.Transparent
      Case frmMain.CarsVariants.ColorsCar4
        ComboBox3.Enabled = True
        ComboBox4.Enabled = True
    End Select
  End Sub

#End Region 'Получение тип(2/4цвета или машина/мотоцикл) и списка цветов

  Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
    Dim D As String = LCase(TextBox1.Text)
    ' An empty name passes this test, because InStr with an empty search string returns 1, and is
    ' then caught by the next branch.
    If InStr(ch, Mid(D, 1, 1)) = 0 Then
      MsgBox("Название должно начинаться с буквы!", MsgBoxStyle.Information, "Предупреждение")
      TextBox1.SelectionStart = 1
    ElseIf D = "" Then
      MsgBox("Необходимо ввести название!", MsgBoxStyle.Information, "Предупреждение")
      TextBox1.SelectionStart = 1
    Else
      Select Case C
        Case frmMain.CarsVariants.ColorsCar2
          For i As Integer = 0 To frmMain.CarInfo.Length - 1
            ' Names are compared in lower case, so "Car" and "car" count as duplicates; Exit Sub
            ' keeps the form open and raises no event.
            If LCase(frmMain.CarInfo(i).CarName) = D Then
              MsgBox("Такое название уже использовано!", MsgBoxStyle.Exclamation, "Предупреждение")
              Exit Sub
            End If
          Next
          ' The name keeps the case the user typed; only the comparison is case-insensitive.
          Car2.CarName = TextBox1.Text
          Car2.CarColors(0).Col1 = ComboBox1.SelectedIndex
          Car2.CarColors(0).Col2 = ComboBox2.SelectedIndex
        Case frmMain.CarsVariants.ColorsCar4
          For i As Integer = 0 To frmMain.CarInfo4.Length - 1
            If LCase(frmMain.CarInfo4(i).CarName) = D Then
              MsgBox("Такое название уже использовано!", MsgBoxStyle.Exclamation, "Предупреждение")
              Exit Sub
            End If
          Next
          Car4.CarName = TextBox1.Text
          Car4.CarColors(0).Col1 = ComboBox1.SelectedIndex
          Car4.CarColors(0).Col2 = ComboBox2.SelectedIndex
          Car4.CarColors(0).Col3 = ComboBox3.SelectedIndex
          Car4.CarColors(0).Col4 = ComboBox4.SelectedIndex
      End Select
      RaiseEvent Clicked(AddButtons.OK, C)
    End If
  End Sub

  Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
    Dim Sel As Integer = ComboBox1.SelectedIndex
    ' RGB packs the components into a Win32 COLORREF, which FromWin32 turns back into a Color; for
    ' example R=255, G=0, B=0 gives 255, which is pure red.
    PictureBox2.BackColor = ColorTranslator.FromWin32(RGB(frmMain.col(Sel).R, frmMain.col(Sel).G, frmMain.col(Sel).B))
  End Sub

  Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
    Dim Sel As Integer = ComboBox2.SelectedIndex
    PictureBox3.BackColor = ColorTranslator.FromWin32(RGB(frmMain.col(Sel).R, frmMain.col(Sel).G, frmMain.col(Sel).B))
  End Sub

  Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
    Dim Sel As Integer = ComboBox3.SelectedIndex
    PictureBox4.BackColor = ColorTranslator.FromWin32(RGB(frmMain.col(Sel).R, frmMain.col(Sel).G, frmMain.col(Sel).B))
  End Sub

  Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
    Dim Sel As Integer = ComboBox4.SelectedIndex
    PictureBox5.BackColor = ColorTranslator.FromWin32(RGB(frmMain.col(Sel).R, frmMain.col(Sel).G, frmMain.col(Sel).B))
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    RaiseEvent Clicked(AddButtons.Cancel, C)
  End Sub

  Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
    ' Any key that is not a Latin letter, digit or Backspace is replaced by NullChar, so the
    ' TextBox ignores it.
    If InStr(chars + ControlChars.Back, e.KeyChar) = 0 Then e.KeyChar = ControlChars.NullChar
  End Sub

  Private Sub frmAdd_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' Closing the window by any route reports Cancel, the same as the Cancel button.
    RaiseEvent Clicked(AddButtons.Cancel, C)
  End Sub
End Class
