''' <summary>
''' Front end for named settings. Save and GetValue check the section and key, ask the subclass
''' factory CreateParameter for a matching Parameter, and hand the read or write to it.
''' ParametersRegistry builds ParameterRegistry objects and also lists and deletes sections through
''' the Visual Basic GetAllSettings and DeleteSetting functions. ParametersRegistryEX builds
''' ParameterRegistryEx objects for the machine-wide path. A new Parameter is made for each call, so
''' no setting state lives in these classes.
''' </summary>
Public MustInherit Class Parameters

#Region " 定数 "

    Protected Const DELIMITER As String = "&"

#End Region

#Region " 保存 "

    Public Sub Save( _
                ByVal sSection As String, _
                ByVal sKey As String, _
                ByVal sValue As String _
            )
        '妥当性の検証
        If Me.Validation(sSection, sKey) = False Then
            ' An empty or Nothing section or key is rejected here with ArgumentException, before
            ' the factory's own ArgumentNullException check is reached.
            Throw New ArgumentException()
        End If

        '保存
        Dim oIParameter As Parameter
        ' A fresh Parameter is built for each call and dropped after the write.
        oIParameter = Me.CreateParameter(sSection, sKey)
        oIParameter.SaveValue(sValue)
    End Sub

#End Region

#Region " 読み込み "

    Public Function GetValue( _
                        ByVal sSection As String, _
                        ByVal sKey As String _
                    ) As String
        '妥当性の検証
        If Me.Validation(sSection, sKey) = False Then
            Throw New ArgumentException()
        End If

        '取得
        Dim oIParameter As Parameter
        oIParameter = Me.CreateParameter(sSection, sKey)
        ' The result is whatever the subclass's Parameter returns, an empty string when the
        ' setting is absent.
        Return oIParameter.GetValue()
    End Function

#End Region

#Region " ファクトリ "

    ''' <summary>
    ''' Subclasses pick the storage by choosing which Parameter subclass to create for the given
    ''' names.
    ''' </summary>
    Protected MustOverride Function CreateParameter( _
                                            ByVal sectionName As String, _
                                            ByVal keyName As String _
                                        ) As Parameter
#End Region

#Region " 全てのキー/サブセクション "

    Public MustOverride Function GetAllKeys(ByVal sectionName As String) As String()

    Public MustOverride Sub DeleteSection(ByVal sectionName As String)

    Public MustOverride Function GetAllSubSections(ByVal sectionName As String) As String()

#End Region

#Region " 妥当性の検証 "

    ''' <summary>
    ''' Exit Function leaves the Boolean result at its default of False, so an empty or Nothing
    ''' section or key gives False and both non-empty gives True.
    ''' </summary>
    Private Function Validation( _
                                ByVal sSection As String, _
                                ByVal sKey As String _
                            ) As Boolean
        '事前確認
        If (Len(sSection) = 0) Or (Len(sKey) = 0) Then
            Exit Function
        Else
            Return True
        End If
    End Function

#End Region

End Class

Public Class ParametersRegistry
    Inherits Parameters

#Region " ファクトリー "

    Protected Overrides Function CreateParameter( _
                                       ByVal sectionName As String, _
                                       ByVal keyName As String _
                                ) As Parameter

        '事前確認
        If Len(sectionName) = 0 OrElse Len(keyName) = 0 Then
            Throw New ArgumentNullException()
        End If

        ' The current-user storage, keyed under the Company\Product name from
        ' Parameter.GetProjectName.
        Return New ParameterRegistry(sectionName, keyName)
    End Function

#End Region

#Region " 全てのキー値 "

    Public Overloads Overrides Function GetAllKeys( _
                                        ByVal sectionName As String _
                                    ) As String()
        '事前確認
        If Len(sectionName) = 0 Then
            Throw New ArgumentNullException()
        End If

        Dim sKeys(,) As String
        ' GetAllSettings returns a two-dimensional array of name/value rows, or Nothing when the
        ' section holds no settings. Column 0 holds the names.
        sKeys = GetAllSettings(Parameter.GetProjectName(), sectionName)

        If IsNothing(sKeys) = True Then
            ' An empty or absent section comes back as Nothing, not as an empty array.
            Return Nothing
        Else
            Dim sRetKeys() As String
            ' UBound of the first dimension is the last row index. Three settings give rows 0 to 2
            ' and a three-slot result.
            ReDim sRetKeys(UBound(sKeys))

            Dim i As Integer
            For i = LBound(sKeys) To UBound(sKeys)
                sRetKeys(i) = sKeys(i, 0)
            Next
            Return sRetKeys
        End If
    End Function

#End Region

#Region " セクションの削除 "

    Public Overrides Sub DeleteSection(ByVal sectionName As String)
        '事前確認
        If Len(sectionName) = 0 Then
            Throw New ArgumentNullException()
        End If

        ' DeleteSetting raises when the section does not exist, so swallowing every exception
        ' makes deleting a missing section silent.
        Try
            DeleteSetting(Parameter.GetProjectName(), sectionName)
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region " サブセクション "

    Public Overrides Function GetAllSubSections(ByVal sectionName As String) As String()
        '事前確認
        If Len(sectionName) = 0 Then
            Throw New ArgumentNullException()
        End If

        Debugger.Break()

    End Function

#End Region

End Class

Public Class ParametersRegistryEX
    Inherits Parameters

#Region " ファクトリー "

    Protected Overrides Function CreateParameter( _
                                       ByVal sectionName As String, _
                                       ByVal keyName As String _
                                ) As Parameter

        '事前確認
        If Len(sectionName) = 0 OrElse Len(keyName) = 0 Then
            Throw New ArgumentNullException()
        End If

        ' The machine-wide storage under HKEY_LOCAL_MACHINE\SOFTWARE.
        Return New ParameterRegistryEx(sectionName, keyName)
    End Function

#End Region

#Region " 全てのキー値 "

    Public Overloads Overrides Function GetAllKeys( _
                                        ByVal sectionName As String _
                                    ) As String()
        Debugger.Break()
    End Function

#End Region

#Region " セクションの削除 "

    Public Overrides Sub DeleteSection(ByVal sectionName As String)
        Debugger.Break()
    End Sub

#End Region

#Region " サブセクション "

    Public Overrides Function GetAllSubSections(ByVal sectionName As String) As String()
        Debugger.Break()
    End Function

#End Region

End Class
