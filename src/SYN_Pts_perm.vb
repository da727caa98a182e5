Module SYN_Pts_perm

    '   Routines in this file:

    'Public Sub PERMUTE_PARTS_LIST_and_SYNTHESIZE_DESIGN(ByRef spec As SpecRecord)


    '****************************************************************************************
    Public Sub PERMUTE_PARTS_LIST_and_SYNTHESIZE_DESIGN(ByRef spec As SpecRecord_h.SpecRecord)

        ' Visit_parts increments this first, so the first column used is 0.
        Curr_column_parts = -1        ' have to set one less than zero due to the zero based array philosophy
        ' Visit number 0 fills column 0 and is never a part name index.
        Visit_parts(spec, 0)

    End Sub

End Module
