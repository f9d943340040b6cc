''' <summary>
''' Checks that, with saving of the start position on, the main window's location at close is stored
''' and used when it next opens.
''' </summary>
Public Class CloseTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    <Fact> Public Sub ThePositionIsKeptAtCloseAndRestoredAtTheNextStart()
        CodeComments._MainWindowSaveStartPosition = True
        Driver.Run(AddressOf CodeComments.Main,
            Sub(f)
                f.Location = New Drawing.Point(120, 80)
                f.Close()
            End Sub)
        Dim restored As Drawing.Point
        ' A second run of Main reads the stored position.
        Driver.Run(AddressOf CodeComments.Main,
            Sub(f)
                restored = f.Location
                f.Close()
            End Sub)
        Assert.Equal(New Drawing.Point(120, 80), restored)
    End Sub
End Class
