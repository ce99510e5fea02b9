Public Class frmText
    ''' <summary>
    ''' When set, the only characters that can be typed into TextBox1; control keys such as
    ''' Backspace and Enter still pass. It is cleared on closing, so it lasts for one dialog.
    ''' </summary>
    Public Lett As String = ""

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Lett <> "" And Not Char.IsControl(e.KeyChar) Then
            If InStr(Lett, e.KeyChar) = 0 Then e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' OK hands the text to frmMain.tempstr with CR LF line breaks (a TextBox may give LF alone);
    ''' Cancel or closing hands an empty string.
    ''' </summary>
    Private Sub frmText_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            frmMain.tempstr = TextBox1.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        Else
            frmMain.tempstr = ""
        End If
        Lett = ""
    End Sub
End Class
