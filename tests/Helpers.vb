Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the program's default forms and a form's Private members, and answers the modal
''' dialogs (MsgBox, frmText) that a call opens.
''' </summary>
Public Module Helpers
    Private ReadOnly Flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    ''' <summary>A Private field, or the property that a WithEvents field stands behind.</summary>
    Public Function GetPrivate(ByVal target As Object, ByVal name As String) As Object
        Dim field = target.GetType().GetField(name, Flags)
        If field Is Nothing Then Return target.GetType().GetProperty(name, Flags).GetValue(target)
        Return field.GetValue(target)
    End Function

    Public Sub SetPrivate(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Flags).SetValue(target, value)
    End Sub

    ''' <summary>
    ''' Runs action while a timer hands each modal dialog it opens, in order, to the next answer.
    ''' Returns the dialogs' texts; fails when fewer dialogs came than answers were given.
    ''' </summary>
    Public Function Answer(ByVal action As Action, ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim seen As New List(Of String)
        Dim last As Form = Nothing
        Dim t As New Timer With {.Interval = 30}
        AddHandler t.Tick, Sub()
                               ' The dialog answered last may take a moment to close.
                               If last IsNot Nothing AndAlso last.Visible Then Return
                               For Each f As Form In Application.OpenForms
                                   If f.Modal And f.Visible And queue.Count > 0 Then
                                       last = f
                                       ' Mono's MessageBox form draws its prompt, kept in msgbox_text.
                                       Dim prompt = f.GetType().GetField("msgbox_text", Flags)
                                       seen.Add(f.Text & "|" & If(prompt Is Nothing, String.Join("|", AllText(f)), prompt.GetValue(f)))
                                       queue.Dequeue()(f)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Assert.Empty(queue)
        Return seen
    End Function

    Private Function AllText(ByVal c As Control) As List(Of String)
        Dim l As New List(Of String)
        For Each child As Control In c.Controls
            If child.Text <> "" Then l.Add(child.Text)
            l.AddRange(AllText(child))
        Next
        Return l
    End Function

    ''' <summary>Closes a dialog with the given result (a MsgBox returns 6 for Yes).</summary>
    Public Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>Types text into frmText (or an InputBox) and presses OK.</summary>
    Public Function Typed(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   For Each c As Control In f.Controls
                       If TypeOf c Is TextBox Then c.Text = text
                   Next
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function
End Module

''' <summary>
''' Opens the program's main form as it starts, then loads a carcols.dat written from text through
''' frmMain's own LoadFile, as the Open menu does.
''' </summary>
Public Module MainForm
    ''' <summary>Palette 0 red, 1 blue, 2 red, 3 green; two two-colour and two four-colour vehicles.</summary>
    Public ReadOnly Sample As String = Dat("# test file", "col", "255,0,0", "0,0,255", "255,0,0", "0,255,0", "end",
                                           "car", "alpha, 3,1, 0,2", "beta, 1,1", "end",
                                           "car4", "gamma, 0,1,2,3", "delta, 3,3,3,3, 1,1,1,1", "end")

    Public Function Dat(ParamArray lines() As String) As String
        Return String.Join(vbCrLf, lines)
    End Function

    Public Function TempFile(ByVal text As String) As String
        Dim p As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(p, text)
        Return p
    End Function

    ''' <summary>
    ''' Right-clicks a list through its MouseClick handler (as ListView1_MouseClick), then clicks an
    ''' entry of the pop-up menu it shows.
    ''' </summary>
    Public Sub MenuClick(ByVal f As frmMain, ByVal handler As String, ByVal entry As Integer)
        CallPrivate(f, handler, f, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Dim menu As frmPopUp = GetPrivate(f, "Mpopup")
        Assert.True(menu.Visible)
        CType(menu.Controls(entry), Button).PerformClick()
        Assert.False(menu.Visible)
    End Sub

    Public Function OpenMain(ByVal text As String, Optional ByRef loaded As Boolean = True) As frmMain
        Global.Carcols_Viewer.My.MyProject.Forms.frmAnalyse = Nothing
        Global.Carcols_Viewer.My.MyProject.Forms.frmText = Nothing
        Global.Carcols_Viewer.My.MyProject.Forms.frmMain = Nothing
        Dim f As frmMain = Global.Carcols_Viewer.My.MyProject.Forms.frmMain
        ' frmMain_Load reads the test host's own command line and reports it as wrong parameters.
        Answer(AddressOf f.Show, Reply(DialogResult.OK))
        Application.DoEvents()
        SetPrivate(f, "File", TempFile(text))
        loaded = CallPrivate(f, "LoadFile")
        ' As the Open menu does after a good load.
        If loaded Then CallPrivate(f, "UnLockAll")
        Application.DoEvents()
        Return f
    End Function
End Module
