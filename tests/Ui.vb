' Test helpers: each test runs on its own UI thread; message boxes are read and answered, and the
' forms' modal dialogs handled, from a WinForms timer, as a user would answer them.
Imports System.Reflection
Imports System.Threading

Public Module Ui
    ''' <summary>The texts of the message boxes shown so far in this test, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The button each next message box gets ("Yes", "No", "OK"); the first button when empty.</summary>
    Public ReadOnly Answers As New Queue(Of String)
    Private ReadOnly Handlers As New List(Of Func(Of Form, Boolean))
    Private ReadOnly Seen As New HashSet(Of Form)

    Public Sub Run(ByVal body As Action)
        Dim err As Exception = Nothing
        Dim t As New Thread(Sub()
                                Messages.Clear() : Answers.Clear() : Handlers.Clear() : Seen.Clear()
                                Db.Reset()
                                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                                AddHandler timer.Tick, AddressOf Tick
                                timer.Start()
                                Try
                                    body()
                                Catch ex As Exception
                                    err = ex
                                Finally
                                    timer.Stop()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If err IsNot Nothing Then Throw New Exception(err.GetType().Name & ": " & err.Message & vbCrLf & err.StackTrace, err)
    End Sub

    ''' <summary>The next open dialog of type T is handed to act (from the timer, while it is shown).</summary>
    Public Sub OnDialog(Of T As Form)(ByVal act As Action(Of T))
        Handlers.Add(Function(f As Form)
                         If Not TypeOf f Is T Then Return False
                         act(CType(f, T))
                         Return True
                     End Function)
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Seen.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Remember(f)
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim answer As String = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
                Dim buttons = f.Controls.OfType(Of Button)().ToList()
                Dim b As Button = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = answer)
                If b Is Nothing Then b = buttons.First()
                b.PerformClick()
                Return
            End If
            For Each h In Handlers.ToList()
                If h(f) Then
                    Handlers.Remove(h)
                    Remember(f)
                    Return
                End If
            Next
        Next
    End Sub

    ''' <summary>A handled dialog is left alone until it closes; shown again, it is handled anew.</summary>
    Private Sub Remember(ByVal f As Form)
        Seen.Add(f)
        RemoveHandler f.VisibleChanged, AddressOf Forget
        AddHandler f.VisibleChanged, AddressOf Forget
    End Sub

    Private Sub Forget(ByVal sender As Object, ByVal e As EventArgs)
        If Not CType(sender, Form).Visible Then Seen.Remove(CType(sender, Form))
    End Sub

    ''' <summary>The next search dialog picks its first listed row; the function gives what the dialog
    ''' opened with ("typed text|rows listed") once it has.</summary>
    Public Function PickFirstInSearch() As Func(Of String)
        Dim found As String = Nothing
        OnDialog(Of sys_Utility.FormSearch)(Sub(d)
                                                found = d.txtFind.Text & "|" & d.dgvList.Rows.Count
                                                d.dgvList.CurrentCell = d.dgvList.Rows(0).Cells(0)
                                                Later(d.btnChon)
                                            End Sub)
        Return Function() found
    End Function

    ''' <summary>Lets the form process what is waiting (load, layout, events).</summary>
    Public Sub Pump(Optional ByVal times As Integer = 5)
        For i As Integer = 1 To times
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>Waits, pumping messages, until the condition holds or 10 seconds pass.</summary>
    Public Sub WaitFor(ByVal cond As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        While Not cond() AndAlso Now < until
            Pump(1)
        End While
    End Sub

    ''' <summary>Types text into a grid cell through its editor and presses Enter in it, as a user would.</summary>
    Public Sub TypeCell(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal col As String, ByVal text As String)
        Assert.True(g.StartEditing(row, g.Cols(col).Index))
        g.Editor.Text = text
        g.Editor.PreProcessMessage(Message.Create(g.Editor.Handle, &H100, New IntPtr(CInt(Keys.Enter)), IntPtr.Zero))
        Pump()
    End Sub

    ''' <summary>Clicks a button once the timer that handed over its dialog has returned, so a message box it raises is answered too.</summary>
    Public Sub Later(ByVal b As Button)
        b.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
    End Sub

    ''' <summary>A key pressed on the form, as the keyboard would (the form previews keys).</summary>
    Public Sub Press(ByVal c As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(key)})
        Pump()
    End Sub

    Public Function Show(Of T As Form)(ByVal frm As T) As T
        frm.Show()
        Pump()
        Return frm
    End Function
End Module
