''' <summary>
''' Tests for the registry-backed settings stores, the Encryption code class and its dialog. xUnit
''' builds a new instance for each Fact, so the constructor's Driver.Fresh(False) runs before every
''' test. The dialog test works the form in two ways: directly with Show and PerformClick, then
''' modally through Driver.Run, which runs the given handler on the shown form and returns a
''' sequence that the test counts.
''' </summary>
Public Class StoreTests
    Public Sub New()
        Driver.Fresh(False)
    End Sub

    <Fact> Public Sub UserSettingsSaveListAndDelete()
        Dim store As New CodeComments.ParametersRegistry
        ' An unset key reads back as an empty string, not an error, and an unknown section lists
        ' its keys as Nothing.
        Assert.Equal("", store.GetValue("試験", "a"))
        Assert.Null(store.GetAllKeys("試験"))
        store.Save("試験", "a", "1")
        store.Save("試験", "b", "2")
        Assert.Equal("2", store.GetValue("試験", "b"))
        ' Keys are sorted first, so the test does not depend on the order GetAllKeys returns them
        ' in.
        Assert.Equal({"a", "b"}, store.GetAllKeys("試験").OrderBy(Function(k) k))
        store.DeleteSection("試験")
        Assert.Null(store.GetAllKeys("試験"))
        ' A second delete of a section that is already gone must not throw.
        store.DeleteSection("試験")
        ' An empty key name is refused with ArgumentException.
        Assert.Throws(Of ArgumentException)(Sub() store.Save("試験", "", "1"))
    End Sub

    <Fact> Public Sub MachineSettingsSaveAndReadBack()
        Dim store As New CodeComments.ParametersRegistryEX
        Assert.Equal("", store.GetValue("試験", "a"))
        store.Save("試験", "a", "1")
        Assert.Equal("1", store.GetValue("試験", "a"))
    End Sub

    <Fact> Public Sub EncryptionDecodesWhatItEncodesAndRefusesShortCodes()
        Dim code As New CodeComments.Encryption
        ' The round trip is checked at zero and at an eight-digit value.
        For Each n In {0, 20261216}
            Assert.Equal(n, code.Decode(code.Encode(n)))
        Next
        ' A two-character code is rejected as out of range, not decoded.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() code.Decode("1A"))
    End Sub

    <Fact> Public Sub TheEncryptionDialogEncodesDecodesAndClears()
        Using f As New CodeComments.EncryptionDialog
            f.Show()
            f.tbxNumber.Text = "20261216"
            f.cmdEncode.PerformClick()
            Dim encoded As String = f.tbxCode.Text
            ' Clearing the number first proves that the value checked below comes from decoding.
            f.tbxNumber.Text = ""
            f.cmdDecode.PerformClick()
            Assert.NotEqual("", encoded)
            Assert.Equal("20261216", f.tbxNumber.Text)
            f.cmdClear.PerformClick()
            Assert.Equal({"", ""}, {f.tbxNumber.Text, f.tbxCode.Text})
            f.cmdCancel.PerformClick()
            Assert.False(f.Visible)
        End Using
        ' Clicking encode and then decode on an empty modal dialog must produce exactly two
        ' entries in the returned sequence.
        Dim messages = Driver.Run(Sub() Call New CodeComments.EncryptionDialog().ShowDialog(),
            Sub(f)
                Driver.Ctl(Of Button)(f, "cmdEncode").PerformClick()
                Driver.Ctl(Of Button)(f, "cmdDecode").PerformClick()
                f.Close()
            End Sub)
        Assert.Equal(2, messages.Count)
    End Sub
End Class
