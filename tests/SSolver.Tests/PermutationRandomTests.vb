''' <summary>
''' Drives the permutation and random number windows and checks their printed lists and counts.
''' Permute writes the map file path into Str_Config(71) and sets Str_Config(19) to "True" only when
''' a path is given. It then fills a fresh permutation window with unique selection on, clicks Go
''' and disposes the window. Draw does the same for the random window with unique on. Both return
''' the whole output box.
''' </summary>
Public Class PermutationRandomTests
    Sub New()
        Start()
    End Sub

    Private Shared Function Permute(digits As String, group As String, Optional map_file As String = "") As String
        Str_Config(71) = map_file
        Str_Config(19) = CStr(map_file <> "")
        Dim frm As New frmPermWindow
        frm.Show()
        frm.txtPermNumInputs.Text = digits
        frm.txtPermOutputSize.Text = group
        frm.cbUnique.Checked = True
        frm.cbTest_q.Checked = True
        Permute = Go(frm)
        frm.Dispose()
    End Function

    Private Shared Function Draw(lowest As String, highest As String, quantity As String) As String
        Dim frm As New frmRandWindow
        frm.Show()
        frm.txtLowest.Text = lowest
        frm.txtHighest.Text = highest
        frm.txtQuantity.Text = quantity
        frm.cbUnique.Checked = True
        Draw = Go(frm)
        frm.Dispose()
    End Function

    <Fact>
    Public Sub Unique_permutations_are_listed_with_the_counts_with_and_without_constraints()
        Dim result As String = Permute("3", "2")
        ' With 3 digits in groups of 2 there are 3^2 = 9 rows with no constraints. Forbidding
        ' repeats leaves 3 × 2 = 6.
        Assert.Contains("PERMUTATIONS w/o  constraints = 9" & vbCrLf & "PERMUTATIONS with constraints = 6", result)
        Assert.Contains(vbCrLf & "12" & vbCrLf & "13" & vbCrLf & "21" & vbCrLf & "23" & vbCrLf & "31" & vbCrLf & "32" & vbCrLf, result)
        Assert.Contains("(6) Permutations/Combinations", result)
    End Sub

    <Fact>
    Public Sub Map_names_print_the_map_file_lines_in_place_of_digits()
        Dim result As String = Permute("2", "2", Spec_File("red" & vbCrLf & "blue" & vbCrLf))
        ' With 2 digits, the unique rows 12 and 21 become "redblue" and "bluered" once the map
        ' file's lines replace the digits.
        Assert.Contains("redblue" & vbCrLf & "bluered" & vbCrLf, result)
    End Sub

    <Fact>
    Public Sub A_group_larger_than_the_digits_with_unique_is_reported()
        ' The output holds only this message, so no header or count is printed.
        Assert.Equal(" Group Size must be less/equal to Number of Digits with Unique option", Permute("3", "4"))
    End Sub

    <Fact>
    Public Sub Rows_have_the_group_width_of_the_header_when_group_size_is_blank_above_99_digits()
        Str_Config(14) = "False"
        Dim frm As New frmPermWindow
        frm.Show()
        frm.txtPermNumInputs.Text = "100"
        frm.cbTest_q.Checked = True
        Dim result As String = Go(frm)
        frm.Dispose()
        ' With no group size, the header shows 100 digits in groups of 99. The first two rows are
        ' therefore 99 ones, then 98 ones followed by a 2.
        Assert.StartsWith("Digits/Group = 100^99 NO CONSTRAINTS", result)
        Assert.Contains(vbCrLf & New String("1"c, 99) & vbCrLf & New String("1"c, 98) & "2" & vbCrLf, result)
    End Sub

    <Fact>
    Public Sub Unique_random_numbers_give_each_number_of_the_range_once()
        Dim result As String = Draw("1", "6", "6")
        Dim numbers As New List(Of String)(Split(result, vbCrLf))
        For n As Integer = 1 To 6
            ' Assert.Single requires the entry "  n", with two leading spaces, to appear exactly
            ' once for each n from 1 to 6.
            Assert.Single(numbers, "  " & n)
        Next
        Assert.Contains("(6) Random numbers", result)
    End Sub

    <Fact>
    Public Sub Highest_below_lowest_is_reported_without_a_list()
        Assert.Equal("Highest must be >= Lowest" & vbCrLf, Draw("5", "1", "2"))
    End Sub
End Class
