''' <summary>
''' Declares one structure of six Integer fields, with no methods or logic.
''' </summary>
Module SYN_MapRecord_h
    Structure MapRecord
        Dim Next_Line As Integer
        Dim First_col As Integer
        Dim Last_col As Integer
        Dim First_col_min As Integer
        Dim Last_col_max As Integer
        Dim Align_col As Integer
    End Structure
End Module
