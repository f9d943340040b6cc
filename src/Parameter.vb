' Reads and writes single string settings named by a section and a key, under a root made from the
' company and product attributes of the assembly holding this code. The abstract Parameter checks
' and holds the section and key, and each subclass supplies GetValue and SaveValue.
' ParameterRegistry goes through the Visual Basic GetSetting/SaveSetting functions, which write
' under the current user's program settings. ParameterRegistryEx walks
' HKEY_LOCAL_MACHINE\SOFTWARE\company\product\section itself. Both rely on the shared
' GetProjectName string "company\product", which ParameterRegistryEx splits back into its two
' parts.
Imports System.Reflection
Imports System.Security
Imports Microsoft.Win32

Public MustInherit Class Parameter

#Region " 定数 "

    ''' <summary>
    ''' Returned in place of a missing or unreadable value, so a read gives an empty string rather
    ''' than Nothing.
    ''' </summary>
    Protected Const DEFAULT_STRING As String = ""

#End Region

#Region " パラメータ "

    Private strSection As String
    Public ReadOnly Property SectionName() As String
        Get
            Return Me.strSection
        End Get
    End Property

    Private strKey As String
    Public ReadOnly Property KeyName() As String
        Get
            Return Me.strKey
        End Get
    End Property

#End Region

#Region " プロジェクト名の取得 "

    ''' <summary>
    ''' Builds "Company\Product" from the first company attribute and the first product attribute,
    ''' so company "A" and product "B" give "A\B". Index 0 throws if either attribute is absent.
    ''' </summary>
    Friend Shared Function GetProjectName() As String
        '実行中アセンブリ
        Dim oExecuteAsm As Assembly
        ' The executing assembly is the one holding this class, not the host program, so the root
        ' follows this library's attributes.
        oExecuteAsm = Assembly.GetExecutingAssembly

        '会社名と製品名を取得してキーを生成する
        Dim oCompanyAttributes() As Object
        oCompanyAttributes = oExecuteAsm.GetCustomAttributes( _
                                            GetType(AssemblyCompanyAttribute), _
                                            True _
                                        )
        Dim oProductAttributes() As Object
        oProductAttributes = oExecuteAsm.GetCustomAttributes( _
                                            GetType(AssemblyProductAttribute), _
                                            True _
                                        )
        Dim oCompany As AssemblyCompanyAttribute
        Dim oProduct As AssemblyProductAttribute
        ' Attributes are fetched with inherit set to True, but only the first of each kind is
        ' used.
        oCompany = CType( _
                        oCompanyAttributes(0), _
                        AssemblyCompanyAttribute _
                    )
        oProduct = CType(oProductAttributes(0), AssemblyProductAttribute)

        '------------------------------
        Dim strProject As String
        '会社
        strProject += oCompany.Company
        '製品名
        strProject += "\" + oProduct.Product

        Return strProject
    End Function

#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' Len returns 0 for Nothing as well as for "", so a null or empty name raises
    ''' ArgumentNullException and an instance always has both names.
    ''' </summary>
    Public Sub New(ByVal sectionName As String, ByVal keyName As String)
        '事前確認
        If Len(sectionName) = 0 OrElse Len(keyName) = 0 Then
            Throw New ArgumentNullException()
        End If
        '-----------------------------------

        strSection = sectionName
        strKey = keyName
    End Sub

#End Region

#Region " 値の保存/読み込み "

    ''' <summary>
    ''' Subclasses return the stored string, or DEFAULT_STRING when nothing is stored.
    ''' </summary>
    Public MustOverride Function GetValue() As String

    Public MustOverride Sub SaveValue(ByVal sValue As String)

#End Region

End Class

Public Class ParameterRegistry
    Inherits Parameter

#Region " コンストラクタ "

    Public Sub New(ByVal sectionName As String, ByVal keyName As String)
        MyBase.New(sectionName, keyName)
    End Sub

#End Region

#Region " 読み込み "

    Public Overrides Function GetValue() As String

        With Me
            ' The application name holds a backslash, so GetSetting looks under nested subkeys
            ' Company then Product, then the section. The default is returned when the key is
            ' absent.
            Return GetSetting(GetProjectName(), .SectionName, .KeyName, DEFAULT_STRING)
        End With

    End Function

#End Region

#Region " 保存 "

    Public Overrides Sub SaveValue(ByVal sValue As String)

        With Me
            ' SaveSetting creates any missing keys along the same Company\Product\section path
            ' that GetSetting reads.
            Call SaveSetting(GetProjectName(), .SectionName, .KeyName, sValue)
        End With

    End Sub

#End Region

End Class

Public Class ParameterRegistryEx
    Inherits Parameter

#Region " 定数 "

    Private Const LIMIT_REGKEY_LENGTH As Integer = 255
    Private Const INVALID_PARAMETERS As Integer = 5
    ''' <summary>
    ''' Root subkey under HKEY_LOCAL_MACHINE for the company\product\section path.
    ''' </summary>
    Private Const KEY_SOFTWARE As String = "SOFTWARE"
    Private Const MESSAGE_NOACCOUNT As String = "書き込み権限がありません"

#End Region

#Region " 値の読み込み "

    Public Overrides Function GetValue() As String
        '事前確認
        Dim aryProject As Object
        ' Splits the project name on "\" to get company at index 0 and product at index 1. An
        ' empty company or product leaves an empty element, which the check below rejects.
        aryProject = Split(GetProjectName(), "\")
        Dim strCompany As String
        strCompany = CType(aryProject(0), String)
        Dim strProduct As String
        strProduct = CType(aryProject(1), String)
        If (Len(strCompany) = 0) OrElse (Len(strProduct) = 0) Then
            Throw New ArgumentNullException()
        End If
        '------------------------------------------

        Dim oReg As Microsoft.Win32.RegistryKey
        Dim Value As Object

        Try
            ' Keys are opened read-only. OpenSubKey returns Nothing for a missing subkey, so the
            ' next call on it raises NullReferenceException. That exception is caught and turned
            ' into DEFAULT_STRING, so any missing level reads as empty.
            oReg = Registry.LocalMachine.OpenSubKey(KEY_SOFTWARE)
            oReg = oReg.OpenSubKey(strCompany)
            oReg = oReg.OpenSubKey(strProduct)
            oReg = oReg.OpenSubKey(Me.SectionName)

            ' A missing value name also yields DEFAULT_STRING through GetValue's default argument.
            Value = oReg.GetValue(Me.KeyName, DEFAULT_STRING)
        Catch sex As SecurityException

            Return DEFAULT_STRING

        Catch nlex As NullReferenceException

            Return DEFAULT_STRING

        Finally
            ' Closes whatever key oReg holds when the block exits, whether it succeeded or failed.
            If IsNothing(oReg) = False Then
                oReg.Close()
            End If
        End Try

        Return CType(Value, String)

    End Function

#End Region

#Region " 保存 "

    Public Overrides Sub SaveValue(ByVal sValue As String)
        '事前確認
        Dim aryProject As Object
        aryProject = Split(GetProjectName(), "\")
        Dim strCompany As String
        strCompany = CType(aryProject(0), String)
        Dim strProduct As String
        strProduct = CType(aryProject(1), String)
        If (Len(strCompany) = 0) OrElse (Len(strProduct) = 0) Then
            Throw New ArgumentNullException()
        End If
        '------------------------------------------

        Dim oReg As Microsoft.Win32.RegistryKey
        Try
            ' The SOFTWARE key is opened for writing because CreateSubKey needs write access on
            ' its parent. Without rights on the machine hive this raises SecurityException.
            oReg = Registry.LocalMachine.OpenSubKey(KEY_SOFTWARE, True)
            ' CreateSubKey opens an existing subkey or creates it, so repeated saves reuse the
            ' same path.
            oReg = oReg.CreateSubKey(strCompany)
            oReg = oReg.CreateSubKey(strProduct)
            oReg = oReg.CreateSubKey(Me.SectionName)
            oReg.SetValue(Me.KeyName, sValue)
            oReg.Close()
        Catch secEx As Security.SecurityException

            ' Failures are shown to the user in a message box and not rethrown, so callers of
            ' SaveValue cannot tell that the save failed.
            MsgBox(MESSAGE_NOACCOUNT, MsgBoxStyle.Exclamation)
        Catch aex As ArgumentException

            MsgBox(aex.Message, MsgBoxStyle.Exclamation)
        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

#End Region

#Region " コンストラクタ "

    Public Sub New(ByVal sectionName As String, ByVal keyName As String)
        MyBase.New(sectionName, keyName)
    End Sub

#End Region

End Class
