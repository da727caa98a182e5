Option Explicit On

Module SYN_Convert
  ''' <summary>
  ''' Repeats until no double space remains, so "a    b" becomes "a b"; tabs are left alone.
  ''' </summary>
  Public Function Single_Space(ByRef in_str As String) As String
    Dim in_str_temp As String
    in_str_temp = in_str
    Do
      If InStr(in_str_temp, "  ") Then
        in_str_temp = Replace(in_str_temp, "  ", " ")
      Else : Exit Do
      End If
    Loop
    Single_Space = in_str_temp
  End Function

  ''' <summary>
  ''' Characters other than "1" count as 0, so "1x1" gives 5. bin doubles after every character, so
  ''' input longer than 30 characters overflows Integer.
  ''' </summary>
  Public Function Binary_to_Decimal(ByVal in_str As String) As Integer
    Dim i, bin, char_val As Integer
    bin = 1
    char_val = 0
    For i = Len(in_str) To 1 Step -1
      If Mid(in_str, i, 1) = "1" Then char_val = char_val + bin
      bin = bin * 2
    Next
    Binary_to_Decimal = char_val
  End Function

  ''' <summary>
  ''' 5 with digits 4 gives "0101", or "1010" when MSB_to_LSB is False; 0 gives "0" since the loop
  ''' runs once. A digits value smaller than needed never truncates.
  ''' </summary>
  Public Function Decimal_to_Binary(ByVal num As Integer, ByVal MSB_to_LSB As Boolean, _
          ByVal digits As Integer) As String
    ' This routine converts a number to a binary Sstring Representation
    'Called by - Build_Tables()
    ' IF MSB_to_LSB=TRUE then First Digit Generated is the High order Digit else LSB is first
    ' digits tell you how many places the number will def be filled to - Leading 0's will be put in
    ' if the length < "digits"
    Dim i As Integer
    Dim result As String
    result = ""
    i = num
    Do
      If MSB_to_LSB Then
        result = CStr(i Mod 2) & result
      Else : result = result & CStr(i Mod 2)
      End If
      i = i \ 2
    Loop Until i = 0

    If digits - Len(result) > 0 Then
      If MSB_to_LSB Then
        result = New String("0"c, digits - Len(result)) & result
      Else
        result = result & New String("0"c, digits - Len(result))
      End If
    End If
    Decimal_to_Binary = result
  End Function

  ''' <summary>
  ''' Positions are 1-based and Mid assignment never lengthens Target_string. E.g. first 3, last 8,
  ''' "ab", right justified, fill "-": 8-3-2+1 = 4 fill chars at 3 to 6, "ab" at 7 to 8. Only
  ''' Fill_char's first character is used.
  ''' </summary>
  Public Sub Fill_string(ByRef Target_string As String, ByRef first As Integer, ByRef last As Integer, ByRef In_string As String, Optional ByRef Right_Justify As Boolean = False, Optional ByRef Fill_char As String = "")
    Dim number_of_filling_chars As Integer
    ' first, last should be the bounds of the Target_string
    ' Makes sure all arguments are within bounds otherwise it's a major error
    If Len(In_string) > Len(Target_string) Then
      put_error_and_quit(" Convert Fill_string error: """ + In_string + """ > " + CStr(Len(Target_string)) + " characters")
      Exit Sub
    End If
    number_of_filling_chars = last - first - Len(In_string) + 1
    If Right_Justify = False Then
      If In_string <> "" Then Mid(Target_string, first) = In_string
      If Fill_char <> "" And number_of_filling_chars > 0 Then
        Mid(Target_string, first + Len(In_string)) = New String(CChar(Fill_char), number_of_filling_chars)
      End If
    Else
      If In_string <> "" Then
        Mid(Target_string, last - Len(In_string) + 1) = In_string
      End If
      If Fill_char <> "" And number_of_filling_chars > 0 Then
        Mid(Target_string, first) = New String(CChar(Fill_char), number_of_filling_chars)
      End If
    End If

  End Sub

  ' If bit is set in target, then answer is true - bit_number runs 1 to 31 - bit numbers start at left and target
  ' has bit_number=1 as the leftmost bit and least significant bit is bit_number = 31

  Public Function BIT_SET(ByRef bit_number As Integer, ByRef target As Integer) As Boolean
    BIT_SET = (target And BIT_ARRAY(bit_number)) <> 0
  End Function

End Module
