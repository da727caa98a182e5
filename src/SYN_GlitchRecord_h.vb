Module SYN_GlitchRecord_h
    Structure Glitch_or_Osc_info_record
        Dim Change_count As Integer       'or number of times this net appears
        'ina parts input next column compressed for current perm.
        Dim Glitch_char As String
    End Structure
End Module
