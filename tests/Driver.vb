Imports System.Collections.Generic
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Drives the program's modal forms from a timer on the UI thread: each form that opens on top
''' while the action runs goes to the next step; message boxes are recorded and closed.
''' </summary>
Friend Class Driver
    Private ReadOnly steps As New Queue(Of Action(Of Form))
    Private ReadOnly seen As New List(Of Form)
    Friend ReadOnly Messages As New List(Of String)
    Private failure As Exception

    Friend Shared Function Run(action As Action, ParamArray formSteps() As Action(Of Form)) As List(Of String)
        Dim d As New Driver
        For Each s In formSteps : d.steps.Enqueue(s) : Next
        For Each f As Form In Application.OpenForms : d.seen.Add(f) : Next
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, AddressOf d.Tick
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        If d.failure IsNot Nothing Then Throw New Exception("a step failed", d.failure)
        Assert.True(d.steps.Count = 0, "forms that never opened: " & d.steps.Count)
        Return d.Messages
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        ' A message box goes first: the form under it may still be loading.
        Dim boxes = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
        For Each f In boxes.Where(Function(b) b.Visible AndAlso Not seen.Contains(b))
            seen.Add(f)
            Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
            f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
        Next
        If boxes.Count > 0 Then Return
        For Each f As Form In Application.OpenForms
            If seen.Contains(f) OrElse Not f.Visible Then Continue For
            seen.Add(f)
            If steps.Count > 0 Then
                ' Handed on, not called here: the timer does not tick again while its handler runs.
                f.BeginInvoke(New Action(Of Form, Action(Of Form))(AddressOf Go), f, steps.Dequeue())
            Else
                If failure Is Nothing Then failure = New Exception("a form opened with no step for it: " & f.Text)
                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
            End If
            Exit For
        Next
    End Sub

    ''' <summary>A failed step closes its form, so that the run goes on to the end and reports it.</summary>
    Private Sub Go(f As Form, s As Action(Of Form))
        Try
            s(f)
        Catch ex As Exception
            If failure Is Nothing Then failure = ex
            f.Close()
        End Try
    End Sub

    ''' <summary>Empties both registry hives of the program, then runs /Setup's presets.</summary>
    Friend Shared Sub Fresh(Optional setup As Boolean = True)
        Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings\CodeComments", False)
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\CodeComments", False)
        If setup Then CodeComments.SetupPreset()
    End Sub

    ''' <summary>Records an install date days ago, the way SaveInstallDate records today.</summary>
    Friend Shared Sub Installed(daysAgo As Integer)
        Dim code As String = New CodeComments.Encryption().Encode(CInt(Format(Today.AddDays(-daysAgo), "yyyyMMdd")))
        CodeComments._ParametersEx.Save("Shareware", "InstalledDate", code)
    End Sub

    ''' <summary>A main window step: opens the options as often as asked, hands the window to last, then closes it.</summary>
    Friend Shared Function Options(opens As Integer, Optional last As Action(Of CodeComments.MainWindow) = Nothing) As Action(Of Form)
        Return Sub(main)
                   For i As Integer = 1 To opens
                       DirectCast(main, CodeComments.MainWindow).mnuSettingOptions.PerformClick()
                   Next
                   last?.Invoke(DirectCast(main, CodeComments.MainWindow))
                   main.Close()
               End Sub
    End Function

    ''' <summary>An options step: chooses the kind and types its template path, then leaves the box as a user would.</summary>
    Friend Shared Sub TypePath(f As Form, kind As String, path As String)
        Dim kinds = Ctl(Of ComboBox)(f, "cmboChildItems")
        kinds.SelectedItem = kinds.Items.Cast(Of Object).First(Function(k) k.ToString = kind)
        Dim box = Ctl(Of TextBox)(f, "tbxTemplatePathName")
        box.Text = path
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
    End Sub

    ''' <summary>Finds a control of the form by name, at any depth.</summary>
    Friend Shared Function Ctl(Of T As Control)(f As Control, name As String) As T
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function
End Class
