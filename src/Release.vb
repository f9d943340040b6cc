Imports System.Reflection
Imports System.Security

Friend Class Release

#Region " Windows フォーム デザイナで生成されたコード "
    ''' <summary>
    ''' Designer constructor. It skips the key and Guid checks, so Password stays Nothing on this
    ''' path.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化で InitializeComponent() 呼び出しの後に初期化を追加してください。
    End Sub
#End Region

#Region " Constractor "
    ''' <summary>
    ''' ラッパー用
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByVal sKey As String, ByVal oID As Object)
        '初期化の前にパスワードチェック
        sKey = Trim(sKey)
        ' The key is trimmed first, so a whitespace-only key counts as empty. oID must be a boxed
        ' Guid, and TypeOf gives False for Nothing, so a Nothing oID is rejected too.
        If (Len(sKey) = 0) Or (TypeOf (oID) Is Guid = False) Then
            Throw New ArgumentOutOfRangeException()
        End If

        ' Controls are created before the Guid comparison, so a mismatched Guid throws
        ' SecurityException only after initialization.
        Call Me.InitializeComponent()
        'GUIDを確認する
        If CType(oID, Guid).Equals(GUID_01) = False Then
            'GUIDが設定されていない場合には中止する
            Throw New SecurityException
        End If
        ' The Password setter trims again and raises ArgumentNullException if the result is empty.
        Me.Password = sKey
    End Sub
#End Region

#Region " 登録ボタンクリック時 "

    Private Sub cmdRegist_Click( _
                            ByVal sender As System.Object, _
                            ByVal e As System.EventArgs _
                         ) Handles cmdRegist.Click
        ' The Shareware dialog is shown modally with this form as owner, gets the stored key, and
        ' is disposed once ShowDialog returns.
        Dim oShareware As New Shareware()
        With oShareware
            .SetPassword(Me.Password)
            .ShowDialog(Me)
            .Dispose()
        End With
    End Sub

#End Region

#Region " OKボタン "

    Private Sub cmdOK_Click( _
                            ByVal sender As System.Object, _
                            ByVal e As System.EventArgs _
                        ) Handles cmdOK.Click
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Called by the state objects to switch the register button.
    ''' </summary>
    Friend Sub EnableRegist()
        Me.cmdRegist.Enabled = True
    End Sub

    Friend Sub DisableRegist()
        Me.cmdRegist.Enabled = False
    End Sub

#Region " ヘルプの表示 "

    ''' <summary>
    ''' [SHARED]ヘルプの表示
    ''' </summary>
    ''' <param name="parentCtrl">親コントロール</param>
    ''' <remarks></remarks>
    Public Shared Sub ShowHelp( _
                                ByVal parentCtrl As System.Windows.Forms.Control, _
                                ByVal helpFileName As String _
                            )
        '事前確認
        If IsNothing(parentCtrl) = True OrElse Len(helpFileName) = 0 Then
            Throw New ArgumentNullException()
        End If
        '------------------------------------
        Dim sHelpFilePath As String
        ' GetCallingPath returns a directory without a trailing separator, and helpFileName is
        ' appended as is, so the name has to carry its own leading separator.
        sHelpFilePath = GetCallingPath()

        sHelpFilePath += helpFileName

        Try
            System.Windows.Forms.Help.ShowHelp(parentCtrl, sHelpFilePath)
        Catch ex As Exception
            ' A failure to open help is shown in a message box rather than raised to the caller.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

#End Region

    Public Shared Function GetUserVersion() As String
        ' Reads back the string written by SeveVersionInfo: section is the type name "Release",
        ' key is KEY_MAXVERSION. It is empty if nothing has been saved.
        Return Common._ParametersEx.GetValue( _
                    GetType(Release).Name, KEY_MAXVERSION)
    End Function

    Public Shared Function GetCallingPath() As String
        Dim strPath As String
        ' GetCallingAssembly here reports the assembly of its caller, which is Release itself, so
        ' the path is the folder of the assembly holding this form.
        strPath = GetCallingAssembly().Location
        strPath = IO.Path.GetDirectoryName(strPath)
        Return strPath
    End Function


#Region " バージョンを表示 "

    Private Sub DisplayVersion()
        Dim oAppProduct As AssemblyProductAttribute = _
                CType( _
                    Attribute.GetCustomAttribute( _
                                        GetCallingAssembly(), _
                                        GetType(AssemblyProductAttribute) _
                                    ), _
                        AssemblyProductAttribute _
                    )
        Dim oAppCopyright As AssemblyCopyrightAttribute = _
                CType( _
                    Attribute.GetCustomAttribute( _
                                        GetCallingAssembly(), _
                                        GetType(AssemblyCopyrightAttribute) _
                                    ), _
                        AssemblyCopyrightAttribute _
                    )
        With Me
            .lblDisplayAppName.Text = oAppProduct.Product
            .lblCopyright.Text = oAppCopyright.Copyright
            ' A beta build gets the beta suffix after the version and shows the beta warning
            ' label.
            If Me.BetaVersion = False Then
                .lblDisplayVersion.Text = Release.GetVersion()
            Else
                .lblDisplayVersion.Text = Release.GetVersion() + BETA_STRING
                .lblBetaAtention.Visible = True
            End If
        End With
    End Sub

    Public Shared Function GetVersion() As String
        Dim oThisAssembly As Assembly
        ' Returns the assembly of whichever method called GetVersion, so an outside caller gets
        ' its own version. Calls made from within Release get this assembly's version.
        oThisAssembly = Assembly.GetCallingAssembly()
        Dim strVersion As String

        With oThisAssembly.GetName.Version
            strVersion = CStr(.Major) + "." + CStr(.Minor) + "." + _
                         Format$(.Build, "0000") + "." + Format$(.Revision, "0000")
        End With
        Return strVersion
    End Function

    Friend Shared Function GetCallingAssembly() As System.Reflection.Assembly
        Return System.Reflection.Assembly.GetCallingAssembly()
    End Function

#End Region

    ''' <summary>
    ''' Replaces the current state with the registered one and redraws at once, so the label and
    ''' button update without reloading the form.
    ''' </summary>
    Friend Sub ChangeRegistration()
        Me.SharewareState = New SharewareRegisted(Me)
        Me.SharewareState.DisplayUserRegist()
    End Sub

#Region " State Pattern "

    ''' <summary>
    ''' Each state sets the registration label and enables or disables the register button on its
    ''' owning Release form.
    ''' </summary>
    Private Interface ISharewareState
        Sub DisplayUserRegist()
    End Interface

    Private Class SharewareRegisted
        Implements ISharewareState

        Private mRelease As Release
        ''' <summary>
        ''' Disables registering and marks the label as entered in blue.
        ''' </summary>
        Friend Sub DisplayUserRegist()
            With Parent()
                .DisableRegist()
                .lblRegisted.Text() = "入力済み"
                .lblRegisted.ForeColor = Color.Blue
            End With
        End Sub

        ''' <summary>
        ''' The interface call forwards to the Friend method, so both paths behave the same.
        ''' </summary>
        Private Sub ISharewareState_DisplayUserRegist() Implements ISharewareState.DisplayUserRegist
            Me.DisplayUserRegist()
        End Sub

        ''' <summary>
        ''' A state must always have an owning form, since every display call goes through Parent.
        ''' </summary>
        Public Sub New(ByVal rParent As Release)
            If IsNothing(rParent) = True Then
                Throw New ArgumentNullException
            End If

            Me.mRelease = rParent
        End Sub

        Friend ReadOnly Property Parent() As Release
            Get
                Return Me.mRelease
            End Get
        End Property
    End Class

    Private Class SharewareNotRegisted
        Implements ISharewareState

        Private mRelease As Release
        ''' <summary>
        ''' Restores the label to the form's own fore color. The register button is enabled only
        ''' when the build is not a beta.
        ''' </summary>
        Friend Sub DisplayUserRegist()
            Parent.lblRegisted.Text = "未入力"
            Parent.lblRegisted.ForeColor = Parent.ForeColor
            If Parent().BetaVersion = False Then
                Parent.EnableRegist()
            Else
                Parent.DisableRegist()
            End If
        End Sub

        Private Sub ISharewareState_DisplayUserRegist() Implements ISharewareState.DisplayUserRegist
            Me.DisplayUserRegist()
        End Sub

        Public Sub New(ByVal rParent As Release)
            If IsNothing(rParent) = True Then
                Throw New ArgumentNullException
            End If

            Me.mRelease = rParent
        End Sub

        Friend ReadOnly Property Parent() As Release
            Get
                Return Me.mRelease
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Nothing until Release_Load or ChangeRegistration assigns it.
    ''' </summary>
    Private SharewareState As ISharewareState

#End Region

#Region " 表示した時 "

    Private Sub Release_Load( _
                            ByVal sender As System.Object, _
                            ByVal e As System.EventArgs _
                        ) Handles MyBase.Load
        ' The state is picked from the current registration flag each time the form loads, then
        ' drawn before the version labels are filled.
        If Common._Shareware.Registration = True Then
            Me.SharewareState = New SharewareRegisted(Me)
        Else
            Me.SharewareState = New SharewareNotRegisted(Me)
        End If
        With Me
            .SharewareState.DisplayUserRegist()
            .DisplayVersion()
        End With
    End Sub

#End Region

#Region " パラメータ "

    ''' <summary>
    ''' A new Guid is parsed from the constant on each read. The wrapper constructor compares oID
    ''' against it.
    ''' </summary>
    Private ReadOnly Property GUID_01() As Guid
        Get
            Const sGUID_01 As String = "{8351CDEE-B674-45fc-A147-ABB8AC46219A}"
            Return New Guid(sGUID_01)
        End Get
    End Property

    Private ReadOnly Property GUID_02() As Guid
        Get
            Const sGUID_02 As String = "{5C0B32B8-7E0C-4e5c-8E31-7C8359F831A3}"
            If IsNothing(Me.mguid) = True Then
                Me.mguid = New Guid(sGUID_02)
            End If
            Return Me.mguid
        End Get
    End Property

    Private mguid As Guid

    Private mstrPass As String
    ''' <summary>
    ''' Setter trims the value and rejects an empty result. The getter returns Nothing until a key
    ''' has been set.
    ''' </summary>
    Private Property Password() As String
        Get
            Return Me.mstrPass
        End Get
        Set(ByVal Value As String)
            Value = Trim(Value)
            If Len(Value) = 0 Then
                Throw New ArgumentNullException()
            End If
            Me.mstrPass = Value
        End Set
    End Property

    Private Const BETA_STRING As String = "ベータ版"
    Private Const KEY_MAXVERSION As String = "MaxVersion"
    ''' <summary>
    ''' Stores the version string of this assembly, from GetVersion called within Release, under
    ''' section "Release" and key KEY_MAXVERSION, where GetUserVersion reads it back.
    ''' </summary>
    Friend Shared Sub SeveVersionInfo()
        Common._ParametersEx.Save(GetType(Release).Name, KEY_MAXVERSION, Release.GetVersion())
    End Sub

#End Region

#Region " フリープロパティ "

    '無料体験期間
    Public ReadOnly Property FreeDays() As Integer
        Get
            Return 90
        End Get
    End Property

    'ベータ版であるか
    Public ReadOnly Property BetaVersion() As Boolean
        Get
            ' Fixed at False, so DisplayVersion adds no beta suffix and the unregistered state
            ' enables the register button.
            Return False
        End Get
    End Property

    Public ReadOnly Property ReleaseDate() As Date
        Get
            Return New Date(2009, 1, 16)
        End Get
    End Property

    Friend ReadOnly Property LimitDays() As Integer
        Get
            Return 10
        End Get
    End Property
#End Region


End Class
