''' <summary>
''' The program's own pop-up menu: a borderless form with one entry a line, shown at a screen
''' point. ButtClick gives the 0-based position of the entry clicked.
''' </summary>
Public Class frmPopUp
    Inherits System.Windows.Forms.Form

    Event ButtClick(ByVal index As Integer)

    Public Sub New()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.TopMost = True
        Me.AutoSize = True
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub

    ''' <summary>
    ''' Entries are added in order; the new entry's Tag is its position.
    ''' </summary>
    Public Sub AddNewItem(ByVal text As String)
        Dim b As New Button
        b.Text = text
        b.Tag = Me.Controls.Count
        b.FlatStyle = FlatStyle.Flat
        b.TextAlign = ContentAlignment.MiddleLeft
        b.Size = New Size(200, 22)
        b.Location = New Point(0, Me.Controls.Count * 22)
        AddHandler b.Click, AddressOf Item_Click
        Me.Controls.Add(b)
    End Sub

    Public Sub Initialize(ByVal x As Integer, ByVal y As Integer)
        Me.Location = New Point(x, y)
        Me.Show()
    End Sub

    ''' <summary>
    ''' Close on a menu never shown, or already closed, only disposes it again.
    ''' </summary>
    Public Sub FinalizeWork()
        Me.Close()
    End Sub

    Private Sub Item_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ButtClick(sender.Tag)
    End Sub
End Class
