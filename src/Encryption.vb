''' <summary>
''' Encodes an integer as a short hexadecimal code and decodes it back. Encode writes the value in
''' hex and swaps each digit through one of four digit tables. The table is picked from the current
''' clock second. Encode then adds one random leading hex digit and appends that key digit. Decode
''' reads the trailing digit to pick the same table, drops both added digits and maps each digit
''' back by its position in the table.
''' </summary>
Friend Class Encryption
  ''' <summary>
  ''' Number of digit tables; the key digit mod this picks one of them.
  ''' </summary>
  Private Const LIST_KIND = 4
  Private NumberList00() As Integer
  Private NumberList01() As Integer
  Private NumberList02() As Integer
  Private NumberList03() As Integer

  Public Sub New()
    ' Each table holds every value 0 to 15 exactly once, so each hex digit maps to one digit and
    ' Unshift can always find the way back.
    NumberList00 = New Integer() {1, 14, 8, 6, 0, 2, 4, 3, 15, 7, 9, 13, 5, 10, 11, 12}
    NumberList01 = New Integer() {3, 2, 6, 14, 12, 9, 15, 13, 7, 11, 10, 0, 8, 1, 4, 5}
    NumberList02 = New Integer() {0, 7, 12, 8, 1, 14, 15, 11, 10, 4, 3, 13, 6, 2, 9, 5}
    NumberList03 = New Integer() {0, 14, 13, 5, 7, 8, 10, 1, 9, 6, 4, 11, 3, 2, 12, 15}
  End Sub

  Friend Function Encode(ByVal numberValue As Integer) As String
    Dim stringValue As String = Hex(numberValue)
    Dim encodeValue As String
    Dim shiftList() As Integer
    Dim chr As String
    Dim index As Integer
    Dim keyIndex As String = GetSecondString()
    ' Example: at second 37, Hex gives "25", the key is "5", and 5 Mod 4 = 1 selects NumberList01.
    Dim mode As Integer = CInt("&H" & keyIndex) Mod LIST_KIND

    Select Case mode
      Case 0
        shiftList = NumberList00
      Case 1
        shiftList = NumberList01
      Case 2
        shiftList = NumberList02
      Case 3
        shiftList = NumberList03
      Case Else
        Throw New System.Exception
    End Select

    ' Example with NumberList01: 255 is "FF", and each F (15) maps to NumberList01(15) = 5, giving
    ' "55".
    For index = 1 To Len(stringValue)
      chr = Mid(stringValue, index, 1)
      encodeValue &= Shift(chr, shiftList)
    Next index

    ' Resulting layout is random digit, mapped digits, key digit, so "55" with key "5" may become
    ' "A555".
    encodeValue = GetRundomString() & encodeValue & keyIndex

    Return encodeValue
  End Function

  Friend Function Decode(ByVal encodedValue As String) As Integer
    If Len(encodedValue) < 3 Then
      Throw New ArgumentOutOfRangeException
    End If

    Dim stringValue As String
    Dim unshiftList() As Integer
    Dim chr As String
    Dim index As Integer
    Dim keyIndex As String = Right(encodedValue, 1)
    ' Drops the random leading digit and the trailing key digit, keeping only the mapped digits.
    encodedValue = Mid$(encodedValue, 2, Len(encodedValue) - 2)
    Dim mode As Integer = CInt("&H" & keyIndex) Mod LIST_KIND

    Select Case mode
      Case 0
        unshiftList = NumberList00
      Case 1
        unshiftList = NumberList01
      Case 2
        unshiftList = NumberList02
      Case 3
        unshiftList = NumberList03
      Case Else
        Throw New System.Exception
    End Select

    For index = 1 To Len(encodedValue)
      chr = Mid(encodedValue, index, 1)
      stringValue &= Unshift(chr, unshiftList)
    Next index

    ' Example: "A555" leaves "55", each 5 is found at index 15 of NumberList01, giving "FF" = 255.
    Return CInt("&H" & stringValue)
  End Function
  Private Function Shift(ByVal keyChr As String, ByVal shiftList() As Integer) As String
    keyChr = "&H" & keyChr

    If (Len(keyChr) <> 3 AndAlso IsNumeric(keyChr)) OrElse _
             shiftList.Length <> 16 Then
      Throw New ArgumentOutOfRangeException
    End If

    Dim number As Integer = CInt(keyChr)
    Dim shiftValue As String = CStr(shiftList(number))
    Return Hex(shiftValue)
  End Function

  Private Function Unshift(ByVal keyChr As String, ByVal unshiftList() As Integer) As String
    keyChr = "&H" & keyChr
    If (Len(keyChr) <> 3 AndAlso IsNumeric(keyChr)) OrElse _
              unshiftList.Length <> 16 Then
      Throw New ArgumentOutOfRangeException
    End If

    Dim number As Integer = CInt(keyChr)
    Dim index As Integer
    ' Inverse lookup: the position of the mapped value in the table is the original digit.
    For index = 0 To UBound(unshiftList)
      If number = unshiftList(index) Then
        Return Hex(index)
      End If
    Next index
  End Function

  Private Function GetRundomString() As String
    Randomize()
    ' Takes a value from 0 to 99 and keeps only its last hex digit as the leading filler
    ' character.
    Dim number As Integer = CInt(Int(100 * Rnd))
    Return Right$(Hex(number), 1)
  End Function

  Private Function GetSecondString() As String
    ' Seconds run from 0 to 59, and only the last hex digit is kept, so the key is one hex
    ' character.
    Dim number As Integer = Date.Now.Second
    Return Right(Hex(number), 1)
  End Function

End Class
