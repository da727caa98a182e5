''' <summary>
''' Small text and number helpers that share no state: Level_to_String maps a signal level code to
''' its one-character symbol, File_Name_Extension takes the text from the last dot, Name_Extract and
''' Number split a string such as "clk12" into its leading text and trailing digit run, and
''' Smaller_of returns the lesser of two integers.
''' </summary>
Module SYN_Extract

    Public Function Level_to_String(ByRef level As Integer) As String

        Dim hold_string As String = ""

        Select Case level
            Case L0 : hold_string = "0"
            Case Lr : hold_string = "r"
            Case Sh : hold_string = "h"
            Case L1 : hold_string = "1"
            Case Lf : hold_string = "f"
            Case Sl : hold_string = "l"
            Case Lx : hold_string = "x"
            Case Su : hold_string = "u"
            Case Osc : hold_string = "~"
            Case L_R : hold_string = "R"
            Case L_F : hold_string = "F"
            ' An unknown level shows a message box and returns an empty string, which
            ' Generate_Boolean_TT then writes as x.
            Case Else : MsgBox("Missing Level_to_String level: " & CStr(level))
        End Select

        Level_to_String = hold_string
    End Function 'level_to_string


    Public Function File_Name_Extension(ByRef file_name As String) As String
        Dim inx As Integer


        inx = InStrRev(file_name, ".") '$$$
        If inx > 0 Then '.vl file extension

            ' The dot is kept: "top.sub.vl" gives ".vl", and a name without a dot gives an empty
            ' string.
            File_Name_Extension = Mid(file_name, inx)
        Else
            File_Name_Extension = ""

        End If

    End Function 'File_Name_Extension

    Public Function Name_Extract(ByRef Name_number As String) As String
        Dim found_something As Boolean = False
        Dim Name_number_inx As Integer

        ' Scanning from the end, trailing spaces are passed over, then the digits, and the first
        ' other character ends the name; "clk12  " gives "clk", and only digits and spaces give an
        ' empty string.
        For Name_number_inx = Len(Name_number) To 1 Step -1

            If Mid(Name_number, Name_number_inx, 1) <> " " Then found_something = True

            If found_something And Not IsNumeric(Mid(Name_number, Name_number_inx, 1)) Then Return Left(Name_number, Name_number_inx)

        Next Name_number_inx
        Return ""

    End Function


    Public Function Number(ByRef Name_number As String) As String

        Dim End_of_number_found, Number_digits_found As Boolean
        Dim Number_inx, End_of_number_index, Start_of_number_index As Integer
        Start_of_number_index = 1
        End_of_number_index = Len(Name_number)

        Number_digits_found = False ' $$$8.29.2k8 changed initialize from TRUE
        End_of_number_found = False

        ' Walking backward, the last non-space character fixes the end and the first non-digit
        ' before it fixes the start, so "ab12 " gives "12", "12" gives "12", and "abc" or "1a"
        ' give an empty string because no digit lies in that run.
        For Number_inx = Len(Name_number) To 1 Step -1

            If Mid(Name_number, Number_inx, 1) <> " " And Not End_of_number_found Then

                End_of_number_index = Number_inx
                End_of_number_found = True
            End If

            If Mid(Name_number, Number_inx, 1) >= "0" And Mid(Name_number, Number_inx, 1) <= "9" Then

                Number_digits_found = True
            Else
                If End_of_number_found Then

                    Start_of_number_index = Number_inx + 1
                    Exit For

                End If
            End If
        Next Number_inx

        If Number_digits_found Then

            Return Mid(Name_number, Start_of_number_index, End_of_number_index - Start_of_number_index + 1)
        Else

            Return ""
        End If

    End Function


    Public Function Smaller_of(ByRef A As Integer, ByRef B As Integer) As Integer

        If A < B Then

            Return A
        Else

            Return B

        End If

    End Function
End Module 'SYN_Extract
