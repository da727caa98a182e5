Option Strict Off
Option Explicit On
Module SYN_Vis_ok2

#Region " Functions "
	
	'
	' ****************************************************************************************************
	' subroutine Xstim_or_Part_will_not_be_used()
	' ****************************************************************************************************

    Private Sinks_left As Integer = 0
	
	''' <summary>
	''' Returns True to reject Next_number at Next_column when the columns left after Curr_column
	''' are exactly as many as the Xstims and Parts still needed. In that case every remaining
	''' column must take one of them, and Next_number is the wrong kind.
	''' </summary>
	Public Function Xstim_or_Part_will_not_be_used() As Boolean
		' Check if an Xstim source or a Part source should be inserted or that the output is permanently high or low.

		' This prevents an obviously impossible solution from being generated.
		' This check is for the last remaining input of the circuit
		If Filter_Enable_Out_dedic = True And Parts_left_to_be_used = 1 And Tag_cnt(Next_number) = 0 And Next_number >= partFirst And Next_column < Snk_count_totl Then
			' Do not accept a Part at this column.  
			Return True
		Else
			' 2006-06-27 Xstims_left_to_be_used_max determines whether to use Xstims or Part numbers.
			' This had to be adjusted for sequential circuits with dual outputs to accept the same number of Xstims as output variables.
			If Xstims_left_to_be_used_totl > Xstims_left_to_be_used_wav Then
				' The larger of the two counts drives the end check, so the stricter Xstim
				' requirement applies; for example totl 2 and wav 3 gives 3.
				Xstims_left_to_be_used_max = Xstims_left_to_be_used_totl
			Else
				Xstims_left_to_be_used_max = Xstims_left_to_be_used_wav
			End If
			If Xstims_left_to_be_used_max > 0 And Parts_left_to_be_used > 0 Then
				' Example: Snk_count_totl 10 and Curr_column 7 leave 3 sinks; with 2 Xstims and 1
				' Part still needed there is no spare column.
				Sinks_left = Snk_count_totl - Curr_column
				If (Xstims_left_to_be_used_max + Parts_left_to_be_used) = Sinks_left Then
					' Check END conditions...
					' Current column requires a Part (or the output is permanently high or low).
					If Tag_cnt(Next_number) <> 0 Then
						' With no spare column, a number whose Tag_cnt is nonzero, or a number
						' from 0 to 3, is refused before the Part and Xstim split below.
						Return True
					End If
					' Current column requires an Xstim (or the output is permanently high or low).
					If (Next_number <= 3) Then
						Return True
					End If
					If (Next_number >= partFirst) Then
						' Current column requires a Part number.
						' Do not accept an Xstim at this column.
						' Modified to tag the number zero which represents permanently high or low.
						If Parts_left_to_be_used = 1 Then
							Return True
						End If
					Else
						' Current column requires an Xstim number.
						' If Xstims_left_to_be_used_max = Xstims_left_to_be_used_wav, Xstim Waveform Classification Analysis is performed below
						If Xstims_left_to_be_used_max = Xstims_left_to_be_used_wav And Xstim_waveform_classif(Next_number) <= 0 Then
							' An Xstim whose waveform class is 0 or below is refused only when the
							' waveform count set the maximum.
							Return True
						End If
					End If
				End If
			ElseIf Parts_left_to_be_used > 0 Then
				Sinks_left = Snk_count_totl - Curr_column
				If Parts_left_to_be_used = Sinks_left Then
					' Check END conditions...
					' Current column requires a Part (or the output is permanently high or low).
					If Tag_cnt(Next_number) <> 0 Then
						Return True
					End If
					' Current column requires an Xstim (or the output is permanently high or low).
					If (Next_number < partFirst) Then
						Return True
					End If
				End If
			ElseIf Xstims_left_to_be_used_max > 0 Then
				' This branch counts one column fewer than the two above, so for the same
				' Curr_column it fires one column earlier.
				Sinks_left = Snk_count_totl_minus_1 - Curr_column
				If Xstims_left_to_be_used_max = Sinks_left Then
					' Check END conditions...
					' Current column requires a Part (or the output is permanently high or low).
					If Tag_cnt(Next_number) <> 0 Then
						Return True
					End If
					' Must be an Xstim (or the output is permanently high or low).
					If (Next_number >= partFirst) Then
						Return True
					Else
						' Current column requires an Xstim number.
						' If Xstims_left_to_be_used_max = Xstims_left_to_be_used_wav, Xstim Waveform Classification Analysis is performed below
						If Xstims_left_to_be_used_max = Xstims_left_to_be_used_wav And Xstim_waveform_classif(Next_number) <= 0 Then
							Return True
						End If
					End If
				End If
			End If
		End If
		' Any spare column left means Next_number is accepted here.
		Return False
	End Function
	
#End Region
	
End Module
