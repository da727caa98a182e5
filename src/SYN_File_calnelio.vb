''' <summary>
''' Passes the calnelio primitive and the value 2 to Insert_part.
''' </summary>
Module SYN_File_calnelio

    Public Sub Insert_calnelio()

        Insert_part(calnelio, 2)

    End Sub 'insert_calnelio

End Module 'SYN_File_calnelio
