' Builds Espresso input in PLA form from a single-output truth table and runs the minimizer.
' Espresso_MINIMIZE can call BUILD_Espresso_TABLE_FROM_TRUTH_TABLE, which takes its header from
' BUILD_Espresso_Header, adds one line per true or don't-care row and overwrites
' Espresso_Input_File_PathName. It then runs espres.bat from App_root and waits for it to finish.
Option Explicit On
Option Strict On

Module BEQ_Espresso

    '===================================

    Friend Function BUILD_Espresso_Header(ByRef spec As SpecRecord_h.SpecRecord, ByRef bq_FUNCTION_NAME As String, ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean, ByRef bq_SYMBOL_ARRAY() As String, ByRef bq_SYMBOL_CTR As SByte) As String

        Dim ctr As Integer
        Dim num_inputs As Integer
        Dim header As System.Text.StringBuilder
        ' Unlike the display module's table, the first entry is "not_", so the active-low output
        ' label stays one token.
        Dim NOT_OP() As String = New String() {"not_", "/", "!", "!"}
        num_inputs = (bq_SYMBOL_CTR + 1)

        header = New System.Text.StringBuilder("", 1000)
        header.Append(Chr(13) & Chr(10))
        header.Append(".i " & num_inputs & Chr(13) & Chr(10))
        header.Append(".o " & 1 & Chr(13) & Chr(10))
        header.Append(".ilb")
        ' Inputs are listed from the highest symbol index down, the order in which
        ' DISPLAY_MIN_TERMS reads term positions.
        For ctr = (bq_SYMBOL_CTR) To 0 Step -1
            header.Append(" " & bq_SYMBOL_ARRAY(ctr))
        Next ctr
        header.Append(Chr(13) & Chr(10))
        header.Append(".ob")
        If bq_FUNCTION_NAME_1_ACTIVE = True Then
            header.Append(" " & bq_FUNCTION_NAME & Chr(13) & Chr(10))
        Else
            header.Append(" " & NOT_OP(spec.OPERATOR_FORMAT) & bq_FUNCTION_NAME & Chr(13) & Chr(10))
        End If

        BUILD_Espresso_Header = header.ToString()

    End Function

    Private Sub BUILD_Espresso_TABLE_FROM_TRUTH_TABLE(ByRef spec As SpecRecord_h.SpecRecord, ByRef bq_FUNCTION_NAME As String, ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean, ByRef bq_SYMBOL_ARRAY() As String, ByRef bq_SYMBOL_CTR As SByte, ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer)

        Dim ctr As Integer
        Dim num_inputs As Integer
        Dim espresso_table As System.Text.StringBuilder
        Dim ch_ As Integer
        num_inputs = (bq_SYMBOL_CTR + 1)

        '### BUILD TABLE FROM THE TRUE AND DON'T CARE ROWS OF THE TRUTH TABLE
        espresso_table = New System.Text.StringBuilder("", 100000)

        ' create header format
        espresso_table.Append(BUILD_Espresso_Header(spec, bq_FUNCTION_NAME, bq_FUNCTION_NAME_1_ACTIVE, bq_SYMBOL_ARRAY, bq_SYMBOL_CTR))

        ' write true and don't care rows
        For ctr = 0 To bq_TRUTH_TABLE_END
            ' Only L1 rows (output 1) and Lx rows (output -) are written, each as
            ' Decimal_to_Binary of the row number at num_inputs width; L0 rows are left out.
            If bq_TRUTH_TABLE(ctr) = L1 Then
                espresso_table.Append(Decimal_to_Binary(ctr, True, num_inputs) & " 1" & Chr(13) & Chr(10))
            ElseIf bq_TRUTH_TABLE(ctr) = Lx Then
                espresso_table.Append(Decimal_to_Binary(ctr, True, num_inputs) & " -" & Chr(13) & Chr(10))
            End If
        Next ctr
        espresso_table.Append(".e" & Chr(13) & Chr(10))

        '##### WRITE OUT SPEC FILE
        ch_ = FreeFile()
        ' OpenMode.Output replaces any existing file.
        FileOpen(ch_, SubMain.Espresso_Input_File_PathName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        Print(ch_, espresso_table.ToString())
        FileClose(ch_)

    End Sub

    '=================================================

    Friend Sub Espresso_MINIMIZE(ByRef spec As SpecRecord_h.SpecRecord, ByRef bq_FUNCTION_NAME As String, ByRef bq_FUNCTION_NAME_1_ACTIVE As Boolean, ByRef bq_SYMBOL_ARRAY() As String, ByRef bq_SYMBOL_CTR As SByte, ByRef bq_TRUTH_TABLE() As SByte, ByRef bq_TRUTH_TABLE_END As Integer, Optional ByVal build_from_truth_table As Boolean = True)

        Dim espresso_path As String
        Dim shell_ret_val As Integer
        ' With False, whatever input file is already at Espresso_Input_File_PathName is used.
        If build_from_truth_table Then
            BUILD_Espresso_TABLE_FROM_TRUTH_TABLE(spec, bq_FUNCTION_NAME, bq_FUNCTION_NAME_1_ACTIVE, bq_SYMBOL_ARRAY, bq_SYMBOL_CTR, bq_TRUTH_TABLE, bq_TRUTH_TABLE_END)
        End If
        ' Changes the current directory for the whole process before running the batch file.
        System.IO.Directory.SetCurrentDirectory(App_root)
        espresso_path = App_root & "\espres.bat" ' use batch file to shell espresso
        ' Waits with no timeout until the hidden batch process exits, so whatever it writes is
        ' complete before this returns.
        shell_ret_val = Shell(espresso_path, AppWinStyle.Hide, True, -1)


    End Sub

End Module
