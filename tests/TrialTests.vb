Imports Microsoft.Win32

Public Class TrialTests
    ''' <summary>
    ''' Expected text each time the trial check refuses an add, compared once for each TryToAdd
    ''' handler.
    ''' </summary>
    Private Const OVER As String = "試用期間を過ぎているので" & vbCrLf & "現在の操作は出来ません。" & vbCrLf & "ライセンスキーを取得してください。"

    Public Sub New()
        Driver.Fresh()
    End Sub

    ''' <summary>
    ''' Enters an item name and presses Add, then Cancel so the form closes and Driver.Run moves on
    ''' to the next handler.
    ''' </summary>
    Private Shared Sub TryToAdd(f As Form)
        Driver.Ctl(Of TextBox)(f, "tbxItemName").Text = "追加"
        Driver.Ctl(Of Button)(f, "cmdAdd").PerformClick()
        Driver.Ctl(Of Button)(f, "cmdCancel").PerformClick()
    End Sub

    <Fact> Public Sub WithNoInstallDateTheStartCutsAndSavesAndAddingIsRefused()
        Dim union As New CodeComments.Union
        union.Add("第三")
        union.GeneralGroup.Add("第四")
        union.SaveSetting()
        ' Removing this key before startup is the only setup for the refusal path that the
        ' assertions expect.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\CodeComments\CodeComments\Shareware")

        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Driver.Options(1),
            Sub(f)
                Driver.Ctl(Of Button)(f, "cmdParentAdd").PerformClick()
                Driver.Ctl(Of Button)(f, "cmdChildAdd").PerformClick()
                Driver.Ctl(Of Button)(f, "cmdCancel").PerformClick()
            End Sub, AddressOf TryToAdd, AddressOf TryToAdd)
        ' The first string comes from startup, then one refusal for each of the two add attempts.
        Assert.Equal({"試用期間を過ぎています。ライセンスキーを取得してください。" & vbCrLf & "(機能制限中)", OVER, OVER}, messages)

        Dim saved As New CodeComments.Union
        ' A fresh Union reads what is stored after the run: two lists, one being GeneralGroup,
        ' whose SetItems fills three entries.
        Assert.Equal(2, saved.List.Count)
        Assert.Contains(saved.GeneralGroup, saved.List.Cast(Of Object))
        Dim kinds As New ListBox
        saved.GeneralGroup.SetItems(kinds)
        Assert.Equal(3, kinds.Items.Count)
    End Sub

    <Fact> Public Sub InTheLastTenDaysTheStartWarns()
        ' With Driver.Installed(85), startup must show only the near-end warning before the main
        ' form closes.
        Driver.Installed(85)
        Dim messages = Driver.Run(AddressOf CodeComments.Main, Sub(f) f.Close())
        Assert.Equal({"試用期間の終了が近づいています"}, messages)
    End Sub
End Class
