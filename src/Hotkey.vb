' Lets the user pick a global hotkey through form controls, stores it, and registers it with
' Windows through user32. A checkbox enables a text box. Pressing F1–F12 there, with any of Ctrl,
' Shift or Alt, shows the combination in a display control and enables a button, and clicking the
' button commits that key press. SaveSetting writes the committed press to _Parameters, and
' LoadSetting reads it back into the current key, modifier, display string and Use flag.
' LoadRegister chains loading and Register, and after a successful registration the id property
' yields the id that Unregiter needs.
Imports System.Runtime.InteropServices
Imports CodeComments.Common

Public Class Hotkey
#Region "API"
    ''' <summary>
    ''' The values match the modifier bits RegisterHotKey takes, so a KeyModifiers value is passed
    ''' to it unchanged.
    ''' </summary>
    <Flags()> Enum KeyModifiers
        None = 0
        Alt = &H1
        Control = &H2
        Shift = &H4
    End Enum
    '------------------------------------------------------------------------
    Const MOD_ALT As Byte = &H1
    Const MOD_CONTROL As Byte = &H2
    Const MOD_SHIFT As Byte = &H4
    '------------------------------------------------------------------------
    Private Declare Function RegisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer, _
                                                        ByVal fsModifier As Integer, ByVal vk As Integer) As Integer
    '------------------------------------------------------------------------
    Private Declare Function UnregisterHotKey Lib "user32" (ByVal hWnd As IntPtr, ByVal id As Integer) As Integer

    '------------------------------------------------------------------------
    Declare Function GetLastError Lib "Kernel32.dll" () As Integer
#End Region
#Region "Variable"
    ''' <summary>
    ''' These are WithEvents so the Handles clauses below bind to them; only the four-argument
    ''' constructor sets them, so with the parameterless one no UI events fire.
    ''' </summary>
    Private WithEvents parentCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents parentButton As System.Windows.Forms.Button
    Private WithEvents parentTextBox As System.Windows.Forms.TextBox
    Private parentControl As System.Windows.Forms.Control
    '------------------------------------------------------------------------
    Public Use As Boolean
    ''' <summary>
    ''' This is the key under which the setting is stored; nothing in this class changes it, so
    ''' every instance uses entry "0" in the section named after the class.
    ''' </summary>
    Private Number As Integer = 0
    '------------------------------------------------------------------------
    Const WM_USER = &H400
    ''' <summary>
    ''' This is the field order of a saved setting, e.g. "116;6;Ctrl+Shift+F5;True".
    ''' </summary>
    Const DELIMITER_SETTING As String = ";"
    Const SECTION_KEYCODE As Integer = 0
    Const SECTION_MODIFIER As Integer = 1
    Const SECTION_HOTKEYSTRING As Integer = 2
    Const SECTION_USE As Integer = 3
    '------------------------------------------------------------------------
    Private tempKeyEventArgs As KeyEventArgs
    Private keepKeyEventArgs As KeyEventArgs
    ''' <summary>
    ''' These describe the loaded or registered hotkey and feed id and lParam.
    ''' </summary>
    Private currentKey As Keys
    Private currentModifier As KeyModifiers
#End Region
#Region "Register and UnRegister"
    Public Function Register(ByVal hWnd As IntPtr, ByVal hKey As Keys, ByVal modifier As KeyModifiers) As Boolean
        If IsNothing(hWnd) Then Throw New ArgumentNullException


        ' Any combination of the three flags, i.e. values 0 through 7, is accepted, and anything
        ' else throws before the API is called; the key itself is not checked.
        Select Case modifier
            Case KeyModifiers.None, KeyModifiers.Alt, KeyModifiers.Control, KeyModifiers.Shift
                ' pass
            Case KeyModifiers.Alt Or KeyModifiers.Control, KeyModifiers.Alt Or KeyModifiers.Shift, KeyModifiers.Control Or KeyModifiers.Shift
                ' pass
            Case KeyModifiers.Alt Or KeyModifiers.Control Or KeyModifiers.Shift
                ' pass
            Case Else
                Throw New ArgumentOutOfRangeException
        End Select

        ' Nonzero means success. On failure the previous key and modifier stay current and False
        ' is returned. The id is packed from the key and modifier being registered, as id packs
        ' the current ones, so that id unregisters it afterwards.
        Dim ret As Integer = RegisterHotKey(hWnd, CInt(hKey) + modifier * WM_USER, modifier, hKey)
        If ret Then
            currentKey = hKey
            currentModifier = modifier
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Registers whatever LoadSetting leaves current; if nothing is stored, the previous values are
    ''' used, which start as zero key and no modifier.
    ''' </summary>
    Public Function LoadRegister(ByVal hWnd As IntPtr) As Boolean
        If IsNothing(hWnd) Then Throw New ArgumentNullException

        LoadSetting()
        Return Register(hWnd, currentKey, currentModifier)
    End Function

    ''' <summary>
    ''' Returns True only when UnregisterHotKey reports nonzero; pass an id read while the same key
    ''' and modifier are current.
    ''' </summary>
    Public Function Unregiter(ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
        Dim ret As Integer
        ret = UnregisterHotKey(hWnd, id)
        If ret Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region
#Region "Property"
    Public ReadOnly Property id() As Int32
        Get
            Dim ret As Integer
            ' For example, F5 (116) with Ctrl+Shift (6) gives 116 + 6 * 1024 = 6260, the same id
            ' Register passed to the API.
            ret = CInt(currentKey) + currentModifier * WM_USER
            Trace.WriteLine("Hokey.id; ")
            Return ret
        End Get
    End Property

    Public ReadOnly Property lParam() As IntPtr
        Get
            Dim ret As IntPtr
            ' The key goes in the high word and the modifiers in the low word, as in a WM_HOTKEY
            ' lParam, so F5 with Ctrl+Shift gives 0x00740006.
            ret = New IntPtr((CInt(currentKey) * &H10000) + CInt(currentModifier))
            Trace.WriteLine("Hotkey.lParam; ")
            Return ret
        End Get
    End Property

#End Region
#Region "Event"
#Region "Button"
    Private Sub ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles parentButton.Click
        ' Commits the pending press, then disables the display control and button until another
        ' F-key press re-enables them.
        Assign()
        parentControl.Enabled = False
        parentButton.Enabled = False
    End Sub
#End Region
#Region "Keyboard"
    Private Sub KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles parentTextBox.KeyDown
        ' Only F1–F12 are accepted; any other key leaves the pending press and display as they
        ' were.
        Select Case e.KeyCode
            Case Keys.F1, Keys.F2, Keys.F3, Keys.F4, Keys.F5, Keys.F6, Keys.F7, Keys.F8, Keys.F9, Keys.F10, Keys.F11, Keys.F12
                tempKeyEventArgs = e
                parentControl.Text = GetKeyString(e)
                parentButton.Enabled = True
                parentControl.Enabled = True
                Exit Sub
            Case Else
                Exit Sub

        End Select
    End Sub
    '--------------------------------------------------------------------------------------------
    Private Function GetKeyString(ByVal e As KeyEventArgs) As String
        ' ret starts as Nothing, which VB concatenation treats as empty; the prefixes always come
        ' in the order Ctrl, Shift, Alt, e.g. "Ctrl+Alt+F2".
        Dim ret As String
        If IsNothing(e) Then Throw New ArgumentNullException
        With e
            If .Control Then
                ret = ret & "Ctrl+"
            End If
            If .Shift Then
                ret = ret & "Shift+"
            End If
            If .Alt Then
                ret = ret & "Alt+"
            End If
        End With
        ret = ret & e.KeyCode.ToString
        Return ret
    End Function
    '--------------------------------------------------------------------------------------------
#End Region
#Region "CheckBox"
    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles parentCheckBox.CheckedChanged
        Dim tempCheckBox As CheckBox = CType(sender, CheckBox)

        ' The button and display control are disabled whether the box is checked or not, so a
        ' pending press must be entered again before it can be committed.
        parentTextBox.Enabled = tempCheckBox.Checked
        parentButton.Enabled = False
        parentControl.Enabled = False

    End Sub
#End Region
#Region "Textbox"
    Private Sub TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles parentTextBox.TextChanged
        Dim tempTextbox As TextBox = CType(sender, TextBox)
        ' Clears anything typed, so the text box only catches key presses, which KeyDown still
        ' receives.
        tempTextbox.Text = String.Empty
    End Sub
#End Region
#End Region

#Region "Parameter"
    Public Sub SaveSetting()
        Dim kstring As String

        ' Nothing is saved until a press has been committed with the button.
        If IsNothing(keepKeyEventArgs) Then Exit Sub
        Dim keyCode As Integer = keepKeyEventArgs.KeyCode
        Dim modifier As KeyModifiers = GetModifier(keepKeyEventArgs)
        Dim hotkeyString As String = GetKeyString(keepKeyEventArgs)
        '-------------------------------------
        kstring = keyCode & DELIMITER_SETTING & modifier & DELIMITER_SETTING & hotkeyString & DELIMITER_SETTING & Use
        _Parameters.Save(TypeName(Me), CStr(Number), kstring)
    End Sub
    '----------------------------------------------------------------------
    Public Sub LoadSetting()
        Dim kstring As String
        Dim values() As String

        kstring = _Parameters.GetValue(TypeName(Me), CStr(Number))
        ' An empty entry leaves the current key, modifier, string and Use unchanged.
        If Len(kstring) = 0 Then Exit Sub
        values = Split(kstring, DELIMITER_SETTING, , CompareMethod.Text)
        currentKey = CType(values(SECTION_KEYCODE), Keys)
        currentModifier = CType(values(SECTION_MODIFIER), KeyModifiers)
        mHotkeyString = values(SECTION_HOTKEYSTRING)

        Try
            ' A Use field that CBool cannot parse becomes False.
            Use = CBool(values(SECTION_USE))
        Catch : Use = False
        End Try
    End Sub
#End Region
#Region "Method"
    Public Function DisplayHotkeyString() As Boolean
        ' Returns False for an instance built with the parameterless constructor; otherwise it
        ' shows the string from LoadSetting, not the pending press.
        If IsNothing(parentControl) Then Return False
        parentControl.Text = mHotkeyString
        Return True
    End Function

    Private Function GetModifier(ByVal e As KeyEventArgs) As KeyModifiers
        Dim ret As KeyModifiers
        If IsNothing(e) Then Throw New ArgumentNullException
        With e
            ' Each flag is added at most once, so the sum equals an Or, e.g. Ctrl+Alt gives 2 + 1
            ' = 3.
            If .Control Then
                ret = KeyModifiers.Control
            End If
            If .Shift Then
                ret = ret + KeyModifiers.Shift
            End If
            If .Alt Then
                ret = ret + KeyModifiers.Alt
            End If
        End With
        Return ret
    End Function

    Private mHotkeyString As String
    Private Sub Assign()
        keepKeyEventArgs = tempKeyEventArgs
    End Sub

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Any missing control throws; cmd commits, chk enables capture, tbx catches key presses and
    ''' ctrl shows the key string.
    ''' </summary>
    Public Sub New(ByRef cmd As Button, ByVal chk As CheckBox, ByRef tbx As TextBox, ByRef ctrl As Control)
        If IsNothing(cmd) OrElse IsNothing(chk) OrElse IsNothing(tbx) OrElse IsNothing(ctrl) Then Throw New ArgumentNullException
        parentButton = cmd
        parentCheckBox = chk
        parentTextBox = tbx
        parentControl = ctrl
    End Sub

    ''' <summary>
    ''' Builds an instance with no controls, for LoadSetting, LoadRegister and id only.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region

End Class
