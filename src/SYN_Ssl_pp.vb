''' <summary>
''' Each SSL list is one sink column of SSL_base_list, SSL_sort_list and SSL_dupt_list. It fills
''' from slot 1 and ends at the first zero in SSL_base_list. The steps below only shrink or rewrite
''' lists. Once a list loses its slot 1 entry, Sink_stim_lists_OK is False, and the sub returns as
''' soon as a step tests the flag, leaving later steps undone.
''' </summary>
Module SYN_Ssl_pp

    'CP_NO_Edit_________________________________________
    '***********************************************************************
    '
    '                                    OPEN
    '                           COMPACT SIMULATION MODEL
    '                              PREPROCESSOR
    '
    'Program Version:  6.00
    'Last Date Edit:   02/21/09
    'Code Module File: SYN_SSL_pp.vb
    'Parent_Program:   Win_preprocess.vb
    '
    'Functional Description
    '----------------------
    '
    'This Module contains the following component program:
    'SUB Post_Process_SSL
    '*********************************************************************
    'CP_NO_Edit_________________________________________

    Public Sub Post_Process_SSL()

        '*************************************************************
        'SUB VARS * * * * * * * * * * * *
        Dim delete_flag As Boolean
        Dim n_smallest As Integer
        Dim i, j, k, p, r, pos, num_of_inputs As Integer
        '*************************************************************

        '                  p_ss = whole numbers, integers
        '                  p_Boolean = True or False

        '            Code Segments

        '1. Delete same level Dupt_list numbers less than
        '   or equal to the largest OTHER SAME LEVEL
        '   Dupt_list number in the dupt_list. This is because every
        '   SSL set in a level must have at least one simulation cycle
        '   in which its value is not held to the value of the other
        '   SSL's in the level.

        '2. Perform numerical sorting
        '   on SSL dupt-list sets by comparing largest and smallest
        '   elements.
        '   For the input portion of all ssl sets except the duplicated
        '   part input portion with the highest dupt_list
        '   numbers compare the smallest element to the largest
        '   element in dupt_list of the next duplicate part input.  E.G.,
        '   for X = 1, Snk_count_totl = 8,  if
        '   a. ssl set X level input portion highest sorting number = 3, and
        '   b. ssl set X+1 level input portion highest sorting number = 1,
        '      then make ssl set X highest sorting number = 0.

        '3. Perform numerical sorting on dupt_list numbers  by
        '   shifting smaller element to a larger element
        '   for the same level sorting numbers on the input
        '   portion only.  e.g., for X = 1, Snk_count_totl = 8,
        '   if  ssl set X sorting numbers for the highest
        '   and second highest are 3 and 2 respectively, then
        '   shift number 2 to the position of number 3.

        '4. Delete same level SSL_list_items greater than or equal to
        '   the smallest OTHER SAME LEVEL dupt_list number in
        '   the dupt_list.

        '5. Make Input Portion of Source Parts Simple Part Only SSL Sets
        '   No 4 because and-or Primitives can transfer transitions to a Sink
        '   Part. If the and-or is not a singleton then perform inputs needed
        '   check [pass 1] before modifying an ssl set.

        '6. Make SSL's same level, same input, cross coupled parts, if possible.
        '   to perform item 6 one ssl of a cross coupled input with higher dupt_list
        '   numbers is incorpoated into the lower dupt_list SSL non possibility
        '   SSL for the cross coupled input.

        '7. Delete SSL_base list items not yet visited (i.e., have not yet
        '   received a transition) whose value equals that of a visited
        '    primitive with a value less than the values of the other
        '    unvisited SSL_base list items.

        '8. Dedicated Output SSL Sets Should not contain non-zer SSL Z's even
        '   though the dedicated simulation cycle increase when depth-level Z
        '   is not zero can compensate for this. Therefore delete all non-zero
        '   SSL_base list items for dedicated outputs if the item has a value
        '   equal to that of a Z=0 item in another SSL_base list whose value is
        '   less than that of unvisited SSL_base list items.

        '9. Delete SSL values appearing only once.  That is, delete SSL items
        '   tagged only once in the ssl lists.

        '************************************************************************

        '                   Init variables
        i = 0
        p = 0


        ' Collapses the last sink's list to its final entry. Slot 1 is written before slot 2 is
        ' zeroed because the Last_in_ functions find the end at the first zero in SSL_base_list;
        ' zeroing slot 2 first would make them return slot 1.
        If And_Or_Combinational_ckt And Part_count_totl > 1 Then
            'move primary input transitions to the end of the ssl sets
            SSL_base_list(Snk_count_totl, 1) = Last_in_base_list(Snk_count_totl)
            SSL_sort_list(Snk_count_totl, 1) = Last_in_sort_list(Snk_count_totl)
            SSL_dupt_list(Snk_count_totl, 1) = Last_in_dupt_list(Snk_count_totl)
            SSL_base_list(Snk_count_totl, 2) = 0
        End If

        '1. Delete same level Dupt_list numbers less than or equal
        '   to the largest other same level Dupt_list number in
        '   the dupt_list.
        '**********************************************************
        'This preserves redundancy for all ssl sets. 
        '**********************************************************

        For k = Snk_count_totl_minus_1 To 1 Step -1

            If Input_pin(k).Logic_class = Combinational_logic_class Then

                ' And binds tighter than Or, so this reads as (Position < Input_count Or
                ' Input_count = 1) with Permute_mode = 2 on pin k + 1 in both halves.
                If (Input_pin(k).Position < Input_pin(k).Input_count And Input_pin(k + 1).Permute_mode = permute_ Or _
                    Input_pin(k).Input_count = 1 And Input_pin(k + 1).Permute_mode = permute_) Then

                    For r = 1 To SSL_Src_count_max

                        If SSL_base_list(k, r) = 0 Then

                            Exit For

                        End If

                        ' Entries with base values 1 to 3 are passed over and never cut here.
                        If SSL_base_list(k, r) > 3 Then

                            If SSL_sort_list(k, r) >= Last_in_sort_list(k + 1) Then

                                ' Zeroing the base value truncates the list at slot r, dropping
                                ' this entry and every later one, unlike Delete_SSL_list_item
                                ' which removes only one. E.g. sort values 2, 6, 9 against a limit
                                ' of 6 leave only 2.
                                SSL_base_list(k, r) = 0

                                If r = 1 Then

                                    ' Cutting at slot 1 empties the list, which is the failure
                                    ' case.
                                    Sink_stim_lists_OK = False

                                    Exit Sub

                                End If

                                Exit For

                            End If

                        End If

                    Next r

                End If

                ' Reads as (Duplicate_part > 0 And unique netlist numbers) Or (Duplicate_part > 0
                ' And And_Or_Singleton And (Primitive 5 Or Primitive 4 with
                ' Parts_List_Primitive_count(5, 0) zero)). It can run on a list the block above
                ' already cut, applying the same rule again.
                If (Input_pin(k + 1).Duplicate_part > 0 And Combinational_ckt_must_have_unique_netlist_numbers Or _
                    Input_pin(k + 1).Duplicate_part > 0 And And_Or_Singleton And _
                    (Input_pin(k + 1).Primitive = or_input Or Input_pin(k + 1).Primitive = and_input And Parts_List_Primitive_count(or_input, 0) = 0)) Then

                    For r = 1 To SSL_Src_count_max

                        If SSL_base_list(k, r) = 0 Then

                            Exit For

                        End If

                        If SSL_base_list(k, r) > 3 Then

                            If SSL_sort_list(k, r) >= Last_in_sort_list(k + 1) Then

                                SSL_base_list(k, r) = 0

                                If r = 1 Then

                                    Sink_stim_lists_OK = False

                                    Exit Sub

                                End If

                                Exit For

                            End If

                        End If

                    Next r

                End If


            End If

        Next k

        '2. Perform numerical sorting on SSL_dupt_list sets' input portion by
        '   comparing smallest to largest elements in adjacent SSL dupt-list sets.

        '   E.g., for X = 1, Snk_count_totl = 8, if ssl set X sort list # = 3
        '   and ssl set X+1 sort list # = 1. Then make ssl set X sort list # = 0.
        '   This is done because the highest sort list # of ssl set X+1
        '   can be made higher than the sort list # of ssl set X.

        '   For the first input triggered, there can be no lowering
        '   of the dupt_list number of the smallest dupt_list number
        '   in an ssl set because that would interfere with the
        '   transitions of the primary inputs. Therefore it is illegal
        '   to lower the smallest dupt_list element to the point where
        '   it is equal to the largest element of the next highest
        '   part for the first triggered input
        '   because in the preprocessor nor and or or gates or the
        '   matrix code these triggered inputs have the following mode:

        '      Combinational Gate, Duplicate Part and
        '      Combinational Gate, Duplicate Part by Interconnection

        'We begin by not deleting any SSL dupt_list elements in
        'the least significant triggered input.  For odd number
        'triggered inputs the last triggered inputs does not
        'have a duplicate part.  The last triggered input must
        'be part of a cross coupled ssl set because the
        'primitive making the cross coupled set viable can't appear
        'more than once in the same combinational type of primitive
        'to be a singleton.  Therefore we should also skip changes to
        'the ssl sets in this position.

        '       *** Delete SSL dupt_list elements for  items *****
        '       *** on the input pin of the same level as the ***
        '       *** position of the output for the right input ***
        '       *** and after a deletion is mode of the highest **
        '       *** the transition ssl set is reposition pair stim ***
        '       ** and/or one or more waveforms of combinational ***
        '       ** sink with higher transitions per successive *****
        '       ******************* cycle shifting

        '   SubCase 1a: Moveable and Duplicated Parts: Integers
        '               Note for odd number input parts with primitives
        '               and and or that are a singleton the most significant
        '               input in a part with duplicate part must be
        '               moveable because the duplicate part is
        '               capable of transition but there is
        '               no matching input in the duplicate part.
        ' 

        If Part_count_totl >= 2 Then

            ' Both loops below pair the first input of a part at pin k with the pin num_of_inputs
            ' further on, which must have Duplicate_part set.
            For k = 1 To Source(partLast - 1).First_input_col
                '             *** Delete SSL dupt_list elements for the       ***
                '             *** first input pin of the part only           ***

                num_of_inputs = Input_pin(k).Input_count

                If (Input_pin(k).Position = 1 And _
                    Input_pin(k + num_of_inputs).Duplicate_part > 0) Then

                    ' Removes from that duplicate input every dupt value below the parent's
                    ' smallest. E.g. a parent smallest of 5 gives a limit of 4, so 4 and lower go
                    ' and 5 stays.
                    Delete_SSL_dupt_list_items_LT_EQ(k + Input_pin(k).Input_count, _
                        SSL_dupt_list(k, inx_Smallest_in_dupt_list(k)) - 1)

                    If (Input_pin(k).Part = 50 And FF_sync_SW(2) And _
                        IN_SIGNAL_clk_type_count = 1) Then

                        ' Here the limit is the smallest itself, so a value equal to the parent's
                        ' smallest also goes.
                        Delete_SSL_dupt_list_items_LT_EQ _
                        (k + Input_pin(k).Input_count, _
                        SSL_dupt_list(k, inx_Smallest_in_dupt_list(k)))

                    End If

                    ' Either call may empty the list; the flag is checked once after both.
                    If Sink_stim_lists_OK = False Then

                        Exit Sub

                    End If

                End If

            Next k

            '             *** Delete SSL dupt_list elements for  items *****
            '             *** on the input pin before and after a deletion    **
            '             *** is necessary to to insure that the higher ************
            '             *** dupt_list item does not equal or exceed the ***
            '             *** lower dupt_list item in both input portion ***
            '             ** and output portion of the SSL set

            For k = 1 To Source(partLast - 1).First_input_col

                num_of_inputs = Input_pin(k).Input_count

                If (Input_pin(k).Logic_class = Combinational_logic_class And Input_pin(k).Position = 1 And _
                    Input_pin(k + num_of_inputs).Duplicate_part > 0) Then

                    ' Duplicate inputs 1 to num_of_inputs - 1 are each compared with the second
                    ' sort entry of the input before them; a zero sort value there also lets the
                    ' check through.
                    For r = 1 To num_of_inputs - 1

                        If (SSL_sort_list(k + num_of_inputs + r, 1) <= SSL_sort_list _
                            (k + num_of_inputs + r - 1, 2) Or SSL_sort_list _
                            (k + num_of_inputs + r - 1, 2) = 0) Then

                            ' Only parts whose first inputs already share the same slot 1 dupt
                            ' value are adjusted.
                            If SSL_dupt_list(k, 1) = SSL_dupt_list(k + num_of_inputs, 1) Then

                                ' The duplicate input's slot 1 entry goes when the parent's slot 1
                                ' dupt value is larger, or, on the last input, when they are
                                ' equal. The next entry then shifts into slot 1.
                                If (SSL_dupt_list(k + r, 1) > SSL_dupt_list(k + num_of_inputs + r, 1) Or _
                                    r = num_of_inputs - 1 And SSL_dupt_list(k + r, 1) = _
                                    SSL_dupt_list(k + num_of_inputs + r, 1)) Then

                                    Call _
                                        Delete_SSL_list_item(k + num_of_inputs + r, 1)

                                ElseIf SSL_dupt_list(k + r, 1) < _
                                    SSL_dupt_list(k + num_of_inputs + r, 1) Then

                                    'Same level higher support dupt_list value
                                    'and higher remaining dupt_list for non
                                    'parent support SSL set
                                    Exit For

                                End If

                            End If

                            If Sink_stim_lists_OK = False Then

                                Exit Sub

                            End If

                        End If

                    Next r

                End If

            Next k

        End If


        ' ************************************************
        '          Second Function Unit Part Input
        '   SubCase 1c: Moveable and Nonduplicated Parts: Integer
        '
        '               Due to pair stim srting with the most
        '               significant input and including or excluding
        '               all right inputs. Note that such programs can
        '               generate a program for other programs even though
        '               they are able to generate unique programs.
        '               However it is possible for the parent part of a
        '               duplicate part whose program has reposition some of
        '               the inputs of the duplicate part and whose repostion
        '               input is included in a singleton gate.  this would
        '               mean that the singleton gate could have a
        '               SSL set with a dupt_list value for a reposition
        '               input cycle that would conflict with the dupt_list
        '               value of the left input whose value would have
        '               to be changed in the singleton part to accomodate
        '               the moving of the reposition input.
        'A. Delete followers of SSL dupt_list elements for  each
        '   input-level in part if the following conditions
        '   are met:
        '  1.  the ckt contains cross coupled stim 
        '  2.  some or all of the SSL dupt-list related items
        '      on the input pin to be deleted are at the
        '      same level as repositioning inputs and the
        '      repositioning inputs are one of m bits in
        '      an n-bit input and are thus ripple groups
        '      OR any of the SSL dupt_list related items
        '      on the input pin to be deleted are at the
        '      same level as repositioning inputs and
        '      the higher input of the two inputs
        '      is part of a duplicate part and so has
        '      a negative part from the original or
        '      has been replaced in a cloned part by
        '      an input whose output has lower deleteable
        '      integer SSL_Base values compared to the higher level SSL
        '      sort list values
        '   then delete SSL elements in this relevant level.
        '   If an addional input lower than the first input
        '   deleted has the same dupt_list value then
        '   delete this input from its SSL set also.

        If Part_count_totl >= 2 Then

            ' Walks parts from the last first input column down to 1, pairing parent input k + r
            ' with duplicate input k + r + num_of_inputs.
            num_of_inputs = 0

            For k = Source(partLast - 1).First_input_col To 1 Step -1

                num_of_inputs = Input_pin(k).Input_count

                If (Input_pin(k).Position = 1 And _
                    Input_pin(k + num_of_inputs).Duplicate_part > 0) Then


                    ' Each parent input keeps only dupt values no higher than its duplicate's
                    ' largest. E.g. a duplicate largest of 12 gives a limit of 13, so parent
                    ' values 13 and above go.
                    For r = 0 To num_of_inputs - 1

                        'If the input Followers are 9, then k = 0 for target SSL_dupt_list
                        'and k = 9 for dupt_list values
                        Delete_SSL_dupt_list_items_GT_EQ(k + r, SSL_dupt_list _
                            (k + r + num_of_inputs, inx_Largest_in_dupt_list _
                            (k + r + num_of_inputs)) + 1)

                        'only sync and async shift registers do not have a dupt_list
                        'value on the lowest input that is higher than
                        'the dupt_list values of the other inputs in the
                        'part.  So you delete all dupt_list values higher
                        'than the higher input SSL higher dupt_list value
                        'near the bottom of the input part for all
                        'other parts; if it was the lowest value for the sync
                        'and async shift registers you do not delete it.
                        If (r = num_of_inputs - 1 Or _
                            Input_pin(k).Part = 50 And FF_sync_SW(2) And _
                            IN_SIGNAL_clk_type_count = 1) Then

                            ' On the last input, and for part 50 with FF_sync_SW(2) and one clock
                            ' type, the limit is the largest itself, so parent values must stay
                            ' strictly below the duplicate's largest.
                            Delete_SSL_dupt_list_items_GT_EQ(k + r, SSL_dupt_list _
                                (k + r + num_of_inputs, inx_Largest_in_dupt_list _
                                (k + r + num_of_inputs)))

                        End If

                        If Sink_stim_lists_OK = False Then

                            Exit Sub

                        End If

                        ' After the cuts above, a tie can remain only where the parent's largest
                        ' equals the duplicate's largest. Only ties above 3 on Logic_class 2 pins
                        ' are examined.
                        If Input_pin(k).Logic_class = Combinational_logic_class And _
                            SSL_dupt_list(k + r, inx_Largest_in_dupt_list(k + r)) = _
                            SSL_dupt_list(k + r + num_of_inputs, _
                            inx_Largest_in_dupt_list(k + r + num_of_inputs)) And _
                            SSL_dupt_list(k + r, inx_Largest_in_dupt_list(k + r)) > 3 Then

                            'If this is not a retrace, i.e., dupt_list values
                            'higher than its high transition, then delete
                            'the SSL items related to this transition and every
                            'transition and every transition greater than this
                            'transition and less than its higher transition
                            'E.g., if an SSL set consists of 2 inputs then
                            'delete the same level followers as shown below:
                            '  Initial SSL   -> SSL Deletion
                            '  in_2   in_1     in_2   in_1

                            '  lt_in             lt_in
                            '  18  12            18   7  m = 6, m = (18-12)
                            '  16  8             16   7
                            '  14  6             14   7
                            '  12  5              -   7
                            '   7  4              -   7
                            '   6  3              -   6  m = 7 - 1
                            '   5  2              -   6
                            '   4  1              -   6          - 1 < = x < 6 for rt_in dupt number = 6
                            '   3  0              -   6
                            '   2  -1             -   1
                            '   1  -2             -   1
                            '   0  -3             -  -3

                            n_smallest = SSL_dupt_list _
                                (k + r, inx_Largest_in_dupt_list(k + r))

                            ' Later inputs decide whether the tie stays. Each takes the parent's
                            ' next value above n_smallest and compares it with that input's
                            ' duplicate largest. Larger removes the tie, equal carries the chain
                            ' on and removes the tie if it reaches the last input, and smaller
                            ' keeps it.
                            For j = r + 1 To num_of_inputs - 1

                                ' Smallest_GT_in_dupt_list returns 0 when nothing lies above
                                ' n_smallest. Against a positive duplicate largest that falls to
                                ' the Else branch and keeps the tie.
                                If Smallest_GT_in_dupt_list _
                                    (k + j, n_smallest) > SSL_dupt_list _
                                    (k + j + num_of_inputs, inx_Largest_in_dupt_list _
                                    (k + j + num_of_inputs)) Then

                                    ' The limit is the parent's own largest, so only the entries
                                    ' equal to it are removed.
                                    Delete_SSL_dupt_list_items_GT_EQ _
                                        (k + r, SSL_dupt_list(k + r, inx_Largest_in_dupt_list(k + r)))

                                    If Sink_stim_lists_OK = False Then

                                        Exit Sub

                                    Else

                                        Exit For

                                    End If

                                ElseIf Smallest_GT_in_dupt_list(k + j, n_smallest) = _
                                    SSL_dupt_list(k + j + num_of_inputs, _
                                    inx_Largest_in_dupt_list(k + j + num_of_inputs)) Then

                                    If j = num_of_inputs - 1 Then

                                        Delete_SSL_dupt_list_items_GT_EQ _
                                            (k + r, SSL_dupt_list _
                                            (k + r, inx_Largest_in_dupt_list(k + r)))

                                        If Sink_stim_lists_OK = False Then

                                            Exit Sub

                                        Else

                                            Exit For

                                        End If

                                    End If

                                    ' The next comparison starts from the value just matched, so
                                    ' the chain climbs one level per input.
                                    n_smallest = _
                                        Smallest_GT_in_dupt_list(k + j, n_smallest)

                                Else

                                    Exit For

                                End If

                            Next j

                        End If

                        ' Moves to the next input only while both slot 1 dupt values agree and
                        ' both lists hold a single entry; otherwise the rest of this part is left
                        ' as is.
                        If SSL_dupt_list(k + r, 1) <> SSL_dupt_list(k + r + num_of_inputs, _
                            1) Or SSL_base_list(k + r, 2) <> 0 Or SSL_base_list(k + r _
                            + num_of_inputs, 2) <> 0 Then
                            'Continue next Part if received dupt_list
                            'values are not equal from lowest level under
                            'consideration are equal

                            Exit For

                        End If
                        'Having deleted all higher dupt_list values,
                        'if necessary, for the duplicated part lower
                        'or bottom transition cycle, get ready to delete
                        'higher dupt_list values in the different levels
                        'of the duplicated part

                    Next r

                End If

            Next k

        End If

        '5. Make Input Portion of Source Parts Simple Part Only SSL Sets
        '   No 4 because and-or Primitives can transfer transitions to a Sink
        '   Part. If the and-or is not a singleton then perform inputs needed
        '   check [pass 1] before modifying an ssl set.

        If And_Or_Singleton And Not Filter_Skip_SW(2) Then

            ' Only pins whose input count equals the largest input count among parts of their
            ' primitive are collapsed.
            For i = Snk_count_totl_minus_1 To 1 Step -1

                If (Maximum_number_of_inputs_for_Primitive _
                    (Input_pin(i).Primitive) = Input_pin(i).Input_count) Then

                    If Input_pin(i).Primitive = or_input Then

                        ' Last_in_sort_list values are used as Source indexes, so the primitive of
                        ' the list's final source decides.
                        If Source(Last_in_sort_list(i)).Primitive = or_input Or _
                            (Source(Last_in_sort_list(i)).Primitive = and_input And _
                            Source(Last_in_sort_list(i)).Input_count >= _
                            And_Inputs_needed_Max) Then

                            ' Same collapse as at the top: slot 1 takes the last entry before slot
                            ' 2 is zeroed.
                            SSL_base_list(i, 1) = Last_in_base_list(i)
                            SSL_sort_list(i, 1) = Last_in_sort_list(i)
                            SSL_dupt_list(i, 1) = Last_in_dupt_list(i)
                            SSL_base_list(i, 2) = 0

                        End If

                    ElseIf Input_pin(i).Primitive = and_input And _
                        Parts_List_Primitive_count(or_input, 0) = 0 Then

                        If Source(Last_in_sort_list(i)).Primitive = and_input Then

                            SSL_base_list(i, 1) = Last_in_base_list(i)
                            SSL_sort_list(i, 1) = Last_in_sort_list(i)
                            SSL_dupt_list(i, 1) = Last_in_dupt_list(i)
                            SSL_base_list(i, 2) = 0

                        End If

                    End If

                End If

            Next

        End If

        '6. Make SSL's same level, same input, cross coupled parts, if possible.
        '   to perform item 6 one ssl of a cross coupled input with higher dupt_list
        '   numbers is incorpoated into the lower dupt_list SSL non possibility
        '   SSL for the cross coupled input.

        '   Algorithm:
        '   First search for an SSL with a member whose value is equal to
        '   an lower ssl parent. Note that if a cross coupled match is
        '   not found to a lower parent then no matching cross coupled
        '   input is possible, anywhere.
        '   If a cross coupled SSL for the the lower parent is found
        '   delete the higher valued SSL from the input pin list. An
        '   SSL search is repeated for each remaining SSL in the input
        '   pin list because there may be anoher cross coupled SSL in
        '   the input pin list with this matching value which can be
        '   moved to the lower parent as shown in Example 1 below.

        'Example 1 -
        '   SSL List                 SSL List
        '       2   1   0  X>Y>Z        2   0  X>Z
        '   1   X   Y   X  (1,2)        1  X   Y (1,2)
        '   1   Y   X   Y  (1)
        '   2   Y   X   Y  (2)
        'In this case singleton part X would not have
        'support for its  2 transitions without
        'the new Z SSL

        If And_Or_Singleton And Not Filter_Skip_SW(2) Then

            ' Try to move a higher valued cross coupled SSL parent
            ' into a lower valued ssl if a cross coupled input is
            ' found which has an ssl with a member whose value is
            ' equal to the lower ssl parent.

            For i = 1 To Snk_count_totl_minus_1

                ' A single-entry primitive 5 list supplies the value removed from other lists.
                If SSL_base_list(i, 2) = 0 And Input_pin(i).Primitive = or_input Then

                    ' Search for cross coupled input
                    For k = 1 To Snk_count_totl_minus_1

                        ' This exits the k loop, so only pins before the first primitive 5 pin are
                        ' searched.
                        If Input_pin(k).Primitive = or_input Then
                            ' Primitive 5 singleton nor gates are not cross
                            ' coupled.This has been tested before this sub.
                            Exit For

                        Else

                            ' Only the first entry in list k equal to list i's value is removed;
                            ' emptying list k ends the sub.
                            For p = 1 To SSL_Src_count_max
                                'P = part of the kth ssl set
                                If SSL_base_list(k, p) = 0 Then

                                    Exit For

                                ElseIf SSL_base_list(k, p) = SSL_base_list(i, 1) Then
                                    ' k contains an SSL with an SSL matching SSL I's parent
                                    Call Delete_SSL_list_item(k, p)

                                    If Sink_stim_lists_OK = False Then

                                        Exit Sub

                                    Else

                                        Exit For

                                    End If

                                End If

                            Next p

                        End If

                    Next k

                End If

            Next i

        End If

        '8. Dedicated Output SSL Sets Should not contain non-zer SSL Z's even
        '   though the dedicated simulation cycle increase when depth-level Z
        '   is not zero can compensate for this. Therefore delete all non-zero
        '   SSL_base list items for dedicated outputs if the item has a value
        '   equal to that of a Z=0 item in another SSL_base list whose value is
        '   less than that of unvisited SSL_base list items.

        If OUT_Dedicated_SW Then

            For i = 1 To Snk_count_totl_minus_1

                ' Each single-entry list, except one holding 99, removes its value from the last
                ' sink's list.
                If SSL_base_list(i, 2) = 0 And (SSL_base_list(i, 1) <> 99) Then

                    ' Only the first matching entry goes; an emptied list ends the sub through the
                    ' flag.
                    For p = 1 To SSL_Src_count_max
                        'P = part of the kth ssl set
                        If SSL_base_list(Snk_count_totl, p) = 0 Then

                            Exit For

                        ElseIf SSL_base_list(Snk_count_totl, p) = SSL_base_list(i, 1) Then
                            ' k contains an SSL with an SSL matching SSL I's parent
                            Call Delete_SSL_list_item(Snk_count_totl, p)

                            If Sink_stim_lists_OK = False Then

                                Exit Sub

                            Else

                                Exit For

                            End If

                        End If

                    Next p

                End If

            Next i

        End If


        '9. Delete SSL values appearing only once.  That is, delete SSL items
        '   tagged only once in the ssl lists.

        For j = 0 To 39

            ssl_tag_cnt(j) = 0

        Next j

        ' Counts, across every sink including the last, how many list entries carry each sort
        ' value.
        For i = 1 To Snk_count_totl

            For p = 1 To SSL_Src_count_max

                ' Counts are indexed by sort value, so every sort value must lie within 0 to 39.
                ' pos is read before the end test but used only after it.
                pos = SSL_sort_list(i, p)

                If SSL_base_list(i, p) = 0 Then

                    Exit For

                End If

                ssl_tag_cnt(pos) = ssl_tag_cnt(pos) + 1

            Next p

        Next i

        ' Passes repeat until one collapses nothing. A collapsed value still counts 1, but its
        ' list then has one entry and Delete_all_but_SSL_number skips it, so the loop can end.
        Do

            delete_flag = False
            ' Starts at 4, so values 1 to 3 are never checked here. partLast must stay within
            ' ssl_tag_cnt's bounds.
            For k = xstimFirst To partLast Step 1

                ' Stimulus numbers with Xstim_waveform_classif 0 are exempt from both checks.
                If k <= xstimLast Then
                    If Xstim_waveform_classif(k) = 0 Then
                        Continue For
                    End If
                End If

                ' A value no list uses fails the whole step unless its source is primitive 3.
                If ssl_tag_cnt(k) = 0 Then

                    If Source(k).Primitive <> Logic_Primitive_type.inv_gate Then

                        Sink_stim_lists_OK = False

                        Exit Sub

                    End If

                ElseIf ssl_tag_cnt(k) = 1 Then

                    ' A value used by exactly one list reduces that list to this value alone. The
                    ' counts of the dropped entries fall, which can bring other values to 1 or 0
                    ' on the next pass.
                    delete_flag = Delete_all_but_SSL_number(k, delete_flag)

                End If

            Next k

            If delete_flag = False Then

                Exit Do

            End If

        Loop

    End Sub


End Module
