Imports System.Reflection

Public Class HotkeyTests
    ''' <summary>
    ''' Virtual-key code of F11, matching the preset hotkey.
    ''' </summary>
    Private Const F11 As Integer = 122

    Public Sub New()
        Driver.Fresh()
        ' Turned on after Fresh so Main registers the hotkey when the window opens.
        CodeComments.UseHotkey = True
    End Sub

    Private Shared Sub SendHotkey(w As Form, lParam As Integer)
        ' 0x312 is WM_HOTKEY; lParam carries the virtual key in its high word and modifiers in its
        ' low word, so F11 * 0x10000 means F11 with no modifiers.
        Dim m As Message = Message.Create(w.Handle, &H312, IntPtr.Zero, New IntPtr(lParam))
        ' WndProc is protected, hence the reflection call.
        GetType(CodeComments.MainWindow).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w, {m})
    End Sub

    <Fact> Public Sub TheHotkeyIsHeldWhileTheWindowIsOpenAndBringsItUp()
        Dim otherKey, ownKey As Boolean
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Sub(f)
                Dim w = DirectCast(f, CodeComments.MainWindow)
                ' While the window is open F11 is held, so another registration of it fails.
                Assert.False(New CodeComments.Hotkey().LoadRegister(New IntPtr(7)))
                w.ActiveControl = w.cmdInput
                ' 122 + 1 is F12, which the window must ignore.
                SendHotkey(w, (F11 + 1) * &H10000)
                ' Lets the focus change be processed before it is read.
                Application.DoEvents()
                otherKey = w.ActiveControl Is w.cmboItems
                SendHotkey(w, F11 * &H10000)
                Application.DoEvents()
                ownKey = w.ActiveControl Is w.cmboItems
                w.Close()
            End Sub)
        Assert.Empty(messages)
        Assert.False(otherKey)
        Assert.True(ownKey)
        Dim again As New CodeComments.Hotkey()
        ' Once the window has closed, F11 is free again.
        Assert.True(again.LoadRegister(New IntPtr(7)))
        Assert.True(again.Unregiter(New IntPtr(7), again.id))
        Dim other As New CodeComments.Hotkey()
        Assert.True(other.Register(New IntPtr(7), Keys.F12, CodeComments.Hotkey.KeyModifiers.Control))
        Assert.True(other.Unregiter(New IntPtr(7), other.id))
    End Sub

    <Fact> Public Sub AKeyHeldElsewhereIsReportedAndTheWindowWorksOn()
        Dim holder As New CodeComments.Hotkey()
        ' Holds F11 before Main starts, so Main's own registration fails.
        Assert.True(holder.LoadRegister(New IntPtr(7)))
        Try
            Dim kinds As Integer
            Dim messages = Driver.Run(AddressOf CodeComments.Main,
                Sub(f)
                    kinds = DirectCast(f, CodeComments.MainWindow).cmboItems.Items.Count
                    f.Close()
                End Sub)
            Assert.Equal({"ホットキーの設定に失敗しました"}, messages)
            ' The window still loads the three kinds of the starting group.
            Assert.Equal(3, kinds)
        Finally
            ' Released in Finally so a failure here does not leave the key held for later tests.
            holder.Unregiter(New IntPtr(7), holder.id)
        End Try
    End Sub

    <Fact> Public Sub OptionsAssignAnFKeyAndIgnoreOthers()
        Dim shown As New List(Of String)
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Driver.Options(1),
            Sub(f)
                ' The hotkey controls sit on the second tab.
                Driver.Ctl(Of TabControl)(f, "tabMain").SelectedIndex = 1
                Dim key = Driver.Ctl(Of TextBox)(f, "tbxHotkeySetting")
                Dim press = Sub(k As Keys) GetType(TextBox).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(key, {New KeyEventArgs(k)})
                ' Ctrl+F5 is accepted and shown; the bare A that follows leaves the label
                ' unchanged.
                press(Keys.F5 Or Keys.Control)
                shown.Add(Driver.Ctl(Of Label)(f, "lblHotkeyString").Text)
                press(Keys.A)
                shown.Add(Driver.Ctl(Of Label)(f, "lblHotkeyString").Text)
                Driver.Ctl(Of Button)(f, "cmdHotkeyAssign").PerformClick()
                Driver.Ctl(Of Button)(f, "cmdSave").PerformClick()
            End Sub)
        Assert.Empty(messages)
        Assert.Equal({"Ctrl+F5", "Ctrl+F5"}, shown)
        ' 116 is F5's key code and 2 the Control modifier, stored ahead of the shown text.
        Assert.StartsWith("116;2;Ctrl+F5;", CodeComments._Parameters.GetValue("Hotkey", "0"))
        Assert.True(CodeComments.UseHotkey)
    End Sub
End Class
