Imports System.IO

Public Class InputTests
    Public Sub New()
        Driver.Fresh()
    End Sub

    ''' <summary>
    ''' Visible text boxes from top to bottom, the order the labels are also read in.
    ''' </summary>
    Private Shared Function Boxes(f As Form) As List(Of TextBox)
        Return f.Controls.OfType(Of TextBox)().Where(Function(t) t.Visible).OrderBy(Function(t) t.Top).ToList()
    End Function

    <Fact> Public Sub TransferFromTheMainWindowCopiesTheFilledTemplateAndKeepsTheWindow()
        Dim labels As New List(Of String), stillOpen As Boolean
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Sub(f)
                Dim w = DirectCast(f, CodeComments.MainWindow)
                w.cmboItems.SelectedItem = w.cmboItems.Items.Cast(Of Object).First(Function(k) k.ToString = "ファイル")
                w.cmdInput.PerformClick()
                ' Transfer must leave the main window visible.
                stillOpen = w.Visible
                w.Close()
            End Sub,
            Sub(f)
                labels.AddRange(f.Controls.OfType(Of Label)().Where(Function(l) l.Visible).OrderBy(Function(l) l.Top).Select(Function(l) l.Text))
                Boxes(f)(0).Text = "main.vb"
                Boxes(f)(1).Text = "entry point"
                Driver.Ctl(Of Button)(f, "cmdClipSend").PerformClick()
            End Sub)
        Assert.Empty(messages)
        Assert.True(stillOpen)
        Assert.Equal({"ファイル名", "概要"}, labels)
        ' Each line begins with the comment marker; the last line holds today's date as yyyy/MM/dd
        ' followed by the author.
        Assert.Equal("' ============================================================" & vbLf &
                     "' プロジェクト：サンプルプロジェクト" & vbLf &
                     "' ファイル：main.vb" & vbLf &
                     "' 概要：entry point" & vbLf &
                     "' 作成：" & Format(Today, "yyyy/MM/dd") & " ゲストユーザ" & vbLf, Clipboard.GetText())
    End Sub

    <Fact> Public Sub ASavedDialogPositionIsWhereTheNextDialogOpens()
        CodeComments._InputDialogSaveStartPosition = True
        Dim reopened As Drawing.Point
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Sub(f)
                Dim w = DirectCast(f, CodeComments.MainWindow)
                ' Two clicks open the dialog twice; the first is moved and closed, the second
                ' reports where it opened.
                w.cmdInput.PerformClick()
                w.cmdInput.PerformClick()
                w.Close()
            End Sub,
            Sub(f)
                f.Location = New Drawing.Point(100, 600)
                Driver.Ctl(Of Button)(f, "cmdClose").PerformClick()
            End Sub,
            Sub(f)
                reopened = f.Location
                f.Close()
            End Sub)
        Assert.Empty(messages)
        Assert.Equal(New Drawing.Point(100, 600), reopened)
    End Sub

    <Fact> Public Sub NoKindNoPathOrAMissingFileEachSayWhyAndOpenNoDialog()
        ' A saved group with no kinds, made current, so Main starts with nothing selected.
        Dim union As New CodeComments.Union
        union.Add("空")
        union.SaveSetting()
        CodeComments.LastGroup = "空"
        Dim messages = Driver.Run(AddressOf CodeComments.Main,
            Sub(f)
                DirectCast(f, CodeComments.MainWindow).cmdInput.PerformClick()
                f.Close()
            End Sub)
        Assert.Equal({"コメントの種類が選択されていません"}, messages)

        Dim noPath As New CodeComments.Comment("無し")
        Dim missing As New CodeComments.Comment("消えた") With {.PathName = "/nowhere/Missing.txt"}
        Dim results As New List(Of Boolean)
        ' Run with no form steps: message boxes are still recorded, and any other form opening
        ' would fail the run.
        messages = Driver.Run(Sub()
                                  results.Add(CodeComments.ShowInputDialog(noPath))
                                  results.Add(CodeComments.ShowInputDialog(missing))
                              End Sub)
        ' Neither kind opens a dialog; each returns False with its own message naming the kind or
        ' the file.
        Assert.Equal({False, False}, results)
        Assert.Equal({"コメントのテンプレートファイルが未設定です" & vbCrLf & "コメント名：無し",
                      "コメントのテンプレートファイルが見つかりません" & vbCrLf & "ファイル名：/nowhere/Missing.txt"}, messages)
    End Sub

    ''' <summary>
    ''' Writes the template to a temporary file, builds a kind on it, fills the boxes
    ''' InitializeControl adds in top-to-bottom order and returns the generated text; the assert
    ''' makes the input count match the box count.
    ''' </summary>
    Private Shared Function Fill(template As String, ParamArray inputs() As String) As String
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllText(path, template)
        Dim kind As New CodeComments.Comment("試験") With {.PathName = path, .Author = "著者", .CommentMarker = "//", .ProjectName = "計画"}
        Using f As New Form
            kind.InitializeControl(f)
            Dim i As Integer = 0
            For Each t In f.Controls.OfType(Of TextBox)().OrderBy(Function(b) b.Top)
                t.Text = inputs(i) : i += 1
            Next
            Assert.Equal(inputs.Length, i)
            Return kind.GetCommentText()
        End Using
    End Function

    <Fact> Public Sub TemplateTagsIgnoreCaseSkipEmptyFillRepeatsInOrderAndStopAtTenAfterTheTrial()
        ' Tags match regardless of case; $Author_$ with one underscore stays as written, while
        ' $comment__$, $author__$ and $Project__$ take the kind's marker, author and project.
        Assert.Equal("// 甲 乙 $Author_$ 著者 計画", Fill("$comment__$ $INPUT_a_$ $Input_b_$ $Author_$ $author__$ $Project__$", "甲", "乙"))
        ' Two $Input_x_$ tags get a box each, filled in order, and every $Comment__$ is replaced.
        Assert.Equal("1 2 // //", Fill("$Input_x_$ $Input_x_$ $Comment__$ $Comment__$", "1", "2"))

        ' An install date 100 days back, past the 90 free days the presets allow.
        Driver.Installed(100)
        Dim twelve As String = String.Join(" ", Enumerable.Range(1, 12).Select(Function(n) "$Input_" & n & "_$"))
        ' Only ten boxes are made, so tags 11 and 12 stay untouched; running inside Run records
        ' any message box this raises.
        Dim messages = Driver.Run(Sub() Assert.Equal("1 2 3 4 5 6 7 8 9 10 $Input_11_$ $Input_12_$",
                                                     Fill(twelve, "1", "2", "3", "4", "5", "6", "7", "8", "9", "10")))
        Assert.Empty(messages)
    End Sub
End Class
