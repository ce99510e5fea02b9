''' <summary>
''' Lets the user enter a colour in one of seven notations and hands it back as an RGB triple. The
''' combo box index picks the notation. SelectedIndexChanged relabels and enables the four text
''' boxes and sets lett, the set of characters that the KeyPress and TextChanged handlers accept,
''' while the KeyUp handlers cap components at 255 during typing. On OK, Button1 fills empty boxes
''' with 0, clamps, converts through mdlColorsConverter, raises ButtClick with the result and
''' closes; Cancel closes without raising it.
''' </summary>
Public Class frmColors
    ''' <summary>
    ''' The form's own RGB structure. Button1 copies each channel into it from
    ''' mdlColorsConverter.RGBType because the two structures are separate types.
    ''' </summary>
    Structure RGBType
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer
    End Structure
    ''' <summary>
    ''' Raised by Button1 just before the form closes with OK; Button2 never raises it.
    ''' </summary>
    Event ButtClick(ByVal Out As RGBType)

    Private Sub frmColors_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Item order is the index order that SelectedIndexChanged, Button1_Click and
        ' TextBox1_KeyUp switch on, so adding or moving an entry means changing all three.
        With ComboBox1
            .Items.Add("CMY")
            .Items.Add("CMYK")
            .Items.Add("YUV")
            .Items.Add("YIQ")
            .Items.Add("Dec")
            .Items.Add("HEX")
            .Items.Add("RGB")
            ' Setting the index fires SelectedIndexChanged, which first fills lett. Until then
            ' lett is Nothing and InStr finds no character, so every key would be rejected.
            .SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Characters the text boxes accept in the current mode, ending with backspace. It is read by
    ''' all four KeyPress handlers and by TextBox_TextChanged.
    ''' </summary>
    Public lett As String
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Only TextBox1's MaxLength changes: 3 digits for a component, 8 for a decimal colour and
        ' 6 for a hex code. Boxes that become disabled are not cleared.
        Select Case ComboBox1.SelectedIndex
            Case 0 'CMY
                TextBox1.Enabled = True : TextBox2.Enabled = True : TextBox3.Enabled = True : TextBox4.Enabled = False
                Label1.Text = "C=" : Label2.Text = "M=" : Label3.Text = "Y=" : Label4.Text = ""
                lett = "1234567890"
                TextBox1.MaxLength = 3
            Case 1 'CMYK
                TextBox1.Enabled = True : TextBox2.Enabled = True : TextBox3.Enabled = True : TextBox4.Enabled = True
                Label1.Text = "C=" : Label2.Text = "M=" : Label3.Text = "Y=" : Label4.Text = "K="
                lett = "1234567890"
                TextBox1.MaxLength = 3
            Case 2 'YUV
                TextBox1.Enabled = True : TextBox2.Enabled = True : TextBox3.Enabled = True : TextBox4.Enabled = False
                Label1.Text = "Y=" : Label2.Text = "U=" : Label3.Text = "V=" : Label4.Text = ""
                lett = "1234567890"
                TextBox1.MaxLength = 3
            Case 3 'YIQ
                TextBox1.Enabled = True : TextBox2.Enabled = True : TextBox3.Enabled = True : TextBox4.Enabled = False
                Label1.Text = "Y=" : Label2.Text = "I=" : Label3.Text = "Q=" : Label4.Text = ""
                lett = "1234567890"
                TextBox1.MaxLength = 3
            Case 4 'Dec
                TextBox1.Enabled = True : TextBox2.Enabled = False : TextBox3.Enabled = False : TextBox4.Enabled = False
                Label1.Text = "Dec=" : Label2.Text = "" : Label3.Text = "" : Label4.Text = ""
                lett = "1234567890"
                TextBox1.MaxLength = 8
            Case 5 'HEX
                TextBox1.Enabled = True : TextBox2.Enabled = False : TextBox3.Enabled = False : TextBox4.Enabled = False
                Label1.Text = "HEX=" : Label2.Text = "" : Label3.Text = "" : Label4.Text = ""
                lett = "1234567890ABCDEF"
                TextBox1.MaxLength = 6
            Case 6 'RGB
                TextBox1.Enabled = True : TextBox2.Enabled = True : TextBox3.Enabled = True : TextBox4.Enabled = False
                Label1.Text = "R=" : Label2.Text = "G=" : Label3.Text = "B=" : Label4.Text = ""
                lett = "1234567890"
                TextBox1.MaxLength = 3
        End Select
        ' Chr(8) is backspace; without it the KeyPress filters would reject backspace and the user
        ' could not delete.
        lett = lett + Chr(8)
        ' HEX letters left in TextBox1 are dropped when another mode takes over.
        TextBox_TextChanged(TextBox1, e)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Set before the conversion, so the result is already OK while ButtClick handlers run.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Dim RGB As RGBType
        Dim TempRGB As mdlColorsConverter.RGBType
        Select Case ComboBox1.SelectedIndex
            Case 0 'CMY
                Dim CMY As mdlColorsConverter.CMY
                ' An empty box stands for 0, since the KeyPress filters refuse a leading 0.
                ' Comparing Text with 255 converts the string to a number, so "300" is rewritten
                ' to 255 before it is stored.
                If TextBox1.Text = "" Then TextBox1.Text = "0"
                If TextBox1.Text > 255 Then TextBox1.Text = 255
                If TextBox2.Text = "" Then TextBox2.Text = "0"
                If TextBox2.Text > 255 Then TextBox2.Text = 255
                If TextBox3.Text = "" Then TextBox3.Text = "0"
                If TextBox3.Text > 255 Then TextBox3.Text = 255
                CMY.C = TextBox1.Text
                CMY.M = TextBox2.Text
                CMY.Y = TextBox3.Text
                ' The converter returns its own RGBType, which is copied channel by channel into
                ' the form's structure.
                TempRGB = mdlColorsConverter.CMYToRGB(CMY)
                RGB.R = TempRGB.R
                RGB.G = TempRGB.G
                RGB.B = TempRGB.B
                RaiseEvent ButtClick(RGB)
            Case 1 'CMYK
                Dim CMYK As mdlColorsConverter.CMYK
                If TextBox1.Text = "" Then TextBox1.Text = "0"
                If TextBox1.Text > 255 Then TextBox1.Text = 255
                If TextBox2.Text = "" Then TextBox2.Text = "0"
                If TextBox2.Text > 255 Then TextBox2.Text = 255
                If TextBox3.Text = "" Then TextBox3.Text = "0"
                If TextBox3.Text > 255 Then TextBox3.Text = 255
                If TextBox4.Text = "" Then TextBox4.Text = "0"
                If TextBox4.Text > 255 Then TextBox4.Text = 255
                CMYK.C = TextBox1.Text
                CMYK.M = TextBox2.Text
                CMYK.Y = TextBox3.Text
                CMYK.K = TextBox4.Text
                TempRGB = mdlColorsConverter.CMYKToRGB(CMYK)
                RGB.R = TempRGB.R
                RGB.G = TempRGB.G
                RGB.B = TempRGB.B
                RaiseEvent ButtClick(RGB)
            Case 2 'YUV
                Dim YUV As mdlColorsConverter.YUV
                If TextBox1.Text = "" Then TextBox1.Text = "0"
                If TextBox1.Text > 255 Then TextBox1.Text = 255
                If TextBox2.Text = "" Then TextBox2.Text = "0"
                If TextBox2.Text > 255 Then TextBox2.Text = 255
                If TextBox3.Text = "" Then TextBox3.Text = "0"
                If TextBox3.Text > 255 Then TextBox3.Text = 255
                YUV.Y = TextBox1.Text
                YUV.U = TextBox2.Text
                YUV.V = TextBox3.Text
                TempRGB = mdlColorsConverter.YUVToRGB(YUV)
                RGB.R = TempRGB.R
                RGB.G = TempRGB.G
                RGB.B = TempRGB.B
                RaiseEvent ButtClick(RGB)
            Case 3 'YIQ
                Dim YIQ As mdlColorsConverter.YIQ
                If TextBox1.Text = "" Then TextBox1.Text = "0"
                If TextBox1.Text > 255 Then TextBox1.Text = 255
                If TextBox2.Text = "" Then TextBox2.Text = "0"
                If TextBox2.Text > 255 Then TextBox2.Text = 255
                If TextBox3.Text = "" Then TextBox3.Text = "0"
                If TextBox3.Text > 255 Then TextBox3.Text = 255
                YIQ.Y = TextBox1.Text
                YIQ.I = TextBox2.Text
                YIQ.Q = TextBox3.Text
                TempRGB = mdlColorsConverter.YIQToRGB(YIQ)
                RGB.R = TempRGB.R
                RGB.G = TempRGB.G
                RGB.B = TempRGB.B
                RaiseEvent ButtClick(RGB)
            Case 4 'Dec
                Dim Dec As Long
                If TextBox1.Text = "" Then TextBox1.Text = "0"
                ' 16777215 is FFFFFF, the largest 24-bit colour. MaxLength 8 lets up to 99999999
                ' be typed, which is cut back here before CInt.
                If TextBox1.Text > 16777215 Then TextBox1.Text = 16777215
                Dec = TextBox1.Text
                TempRGB = mdlColorsConverter.DecToRGB(CInt(Dec))
                RGB.R = TempRGB.R
                RGB.G = TempRGB.G
                RGB.B = TempRGB.B
                RaiseEvent ButtClick(RGB)
            Case 5 'HEX
                Dim HEX As String
                ' There is no clamp: six hex digits cannot exceed FFFFFF.
                If TextBox1.Text = "" Then TextBox1.Text = "0"
                HEX = TextBox1.Text
                TempRGB = mdlColorsConverter.HexToRGB(HEX)
                RGB.R = TempRGB.R
                RGB.G = TempRGB.G
                RGB.B = TempRGB.B
                RaiseEvent ButtClick(RGB)
            Case 6 'RGB
                If TextBox1.Text = "" Then TextBox1.Text = "0"
                If TextBox1.Text > 255 Then TextBox1.Text = 255
                If TextBox2.Text = "" Then TextBox2.Text = "0"
                If TextBox2.Text > 255 Then TextBox2.Text = 255
                If TextBox3.Text = "" Then TextBox3.Text = "0"
                If TextBox3.Text > 255 Then TextBox3.Text = 255
                ' RGB mode needs no converter; the clamped texts go straight into the channels.
                RGB.R = TextBox1.Text
                RGB.G = TextBox2.Text
                RGB.B = TextBox3.Text
                RaiseEvent ButtClick(RGB)
        End Select
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Input is upper-cased first so that a-f pass the HEX filter.
        e.KeyChar = e.KeyChar.ToString.ToUpper
        ' A character not in lett becomes the null character, dropping the keystroke.
        If InStr(lett, e.KeyChar) = 0 Then e.KeyChar = vbNullChar
        ' A 0 typed into an empty box is refused, so typing 0 then 5 leaves just "5".
        If TextBox1.TextLength = 0 And e.KeyChar = "0" Then e.KeyChar = vbNullChar
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Same filter as TextBox1, applied to TextBox2.
        e.KeyChar = e.KeyChar.ToString.ToUpper
        If InStr(lett, e.KeyChar) = 0 Then e.KeyChar = vbNullChar
        If TextBox2.TextLength = 0 And e.KeyChar = "0" Then e.KeyChar = vbNullChar
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        e.KeyChar = e.KeyChar.ToString.ToUpper
        If InStr(lett, e.KeyChar) = 0 Then e.KeyChar = vbNullChar
        If TextBox3.TextLength = 0 And e.KeyChar = "0" Then e.KeyChar = vbNullChar
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        e.KeyChar = e.KeyChar.ToString.ToUpper
        If InStr(lett, e.KeyChar) = 0 Then e.KeyChar = vbNullChar
        If TextBox4.TextLength = 0 And e.KeyChar = "0" Then e.KeyChar = vbNullChar
    End Sub

    ''' <summary>
    ''' Pasted text skips the KeyPress filters, so any character that lett does not hold is dropped
    ''' here as well.
    ''' </summary>
    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged, TextBox2.TextChanged, TextBox3.TextChanged, TextBox4.TextChanged
        ' Keeps, in order, the upper-cased characters found in lett. For example, pasting "1a2" in
        ' RGB mode leaves "12", and "ff" in HEX mode becomes "FF".
        Dim Box As TextBox = sender
        Dim T As String = ""
        For Each ch As Char In Box.Text.ToUpper
            If InStr(lett, ch) > 0 Then T &= ch
        Next
        ' Assigning Text raises this handler again. The second pass finds nothing to change, so
        ' the inequality test ends the recursion.
        If T <> Box.Text Then Box.Text = T
    End Sub

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        ' Only CMY, CMYK, YUV and YIQ are capped here. Dec and HEX may exceed 255, and RGB (index
        ' 6) also falls to Case Else, leaving its cap to Button1.
        Select Case ComboBox1.SelectedIndex
            Case 0, 1, 2, 3
                If Val(TextBox1.Text) > 255 Then TextBox1.Text = "255"
            Case Else
        End Select
    End Sub

    Private Sub TextBox2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp
        ' Val gives 0 for empty text, so clearing the box never trips the cap. "256" becomes "255"
        ' as soon as the key is released.
        If Val(TextBox2.Text) > 255 Then TextBox2.Text = "255"
    End Sub

    Private Sub TextBox3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyUp
        If Val(TextBox3.Text) > 255 Then TextBox3.Text = "255"
    End Sub

    Private Sub TextBox4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyUp
        ' TextBox4 is enabled only in CMYK mode, where K is capped like the other components.
        If Val(TextBox4.Text) > 255 Then TextBox4.Text = "255"
    End Sub
End Class
