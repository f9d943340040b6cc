''' <summary>
''' コメントテンプレートの管理を行うクラス
''' </summary>
Friend Class Template

    ''' <summary>
    ''' テンプレートのストリームを取得する
    ''' </summary>
    Public Function GetStream(ByVal pathName As String) As String
        If Len(pathName) = 0 Then Throw New ArgumentNullException

        Dim encode As System.Text.Encoding = System.Text.Encoding.Default
        Dim stream As IO.Stream = LoadTemplate(pathName)

        ' LoadTemplate has already shown why the file could not be opened; Nothing is returned,
        ' and Comment then finds no placeholders.
        If IsNothing(stream) = True Then Return Nothing
        Dim oReader As New IO.StreamReader(stream, encode)
        GetStream = oReader.ReadToEnd
        stream.Close()
    End Function
    ''' <summary>
    ''' テンプレートファイルの読み込み
    ''' </summary>
    Private Function LoadTemplate(ByVal pathName As String) As IO.Stream
        If Len(pathName) = 0 Then Throw New ArgumentNullException

        Try
            ' Any failure to open the file is shown in a message box instead of being thrown.
            LoadTemplate = IO.File.OpenRead(pathName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            LoadTemplate = Nothing
        End Try
    End Function

End Class
