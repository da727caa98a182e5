Option Explicit On 

Module SYN_e_h
	Public Const Next_gate_state As Integer = 0
	Public Const Inc_index As Integer = 1
	Public Const Dec_index As Integer = 2
	Public Const Wrap_Dec_index As Integer = 3


	Public Const First_input As Integer = 0
	Public Const Last_input As Integer = 1

	Public Const Signal_type_image_length As Integer = 3
	''' <summary>
	''' Entries follow Signal_type_type order, so Signal_type_image(Signal_type_type.clk) is "clk";
	''' the three names match Signal_type_image_length and Signal_type_type_END.
	''' </summary>
	Public Signal_type_image() As String = {"tbd", "clk", "data"}


	Public Pin_name_type_image() As String = {"tbd", "d", "ck", "clr", "pre", "j", "k"}

	Public Logic_class_type_image() As String = {"no_class", "wire", "logic_gate", "edge_trig_ff"}

	Public Const Logic_Primitive_type_length As Integer = 12
	''' <summary>
	''' The twelve names must stay in Logic_Primitive_type order; Logic_Primitive_type_END and
	''' Logic_Primitive_type_length are both 12.
	''' </summary>
	Public Logic_Primitive_type_image() As String = {"INP_pin", "nop", "buf_gate", "inv_gate", "and_gate", "or_gate", "xor_gate", "nand_gate", "nor_gate", "xnor_gate", "d_flop", "OUT_pin"}

	' From Gate Glosary
	Enum Logic_Primitive_type
		INP_pin
		nop   'Case NOP:	1 input, "no operation" - pin resolution needed for feedback circuits (SKIPS UNUSED)
		buf_gate
		inv_gate
		and_gate
		or_gate
		xor_gate
		nand_gate
		nor_gate
		xnor_gate
		d_flop
		OUT_pin
		Logic_Primitive_type_END
	End Enum

	Enum Logic_class_type
		no_class = 0
		wire
		logic_gate
		edge_trig_ff
	End Enum

	''' <summary>
	''' Index 0 "nul" has no Part_type member because nop_part starts at 1, so
	''' Part_type_image(Part_type.calnelio) is "calnelio" at index 50. Adding a part means editing this list
	''' and the enum in step.
	''' </summary>
	Public Part_type_image() As String = {"nul", "nop", "buf", "inv", "and0", "and1", "and2", "and3", "and4", "and5", "and6", "and7", "and8", "and9", "and10", _
	 "or0", "or1", "or2", "or3", "or4", "or5", "or6", "or7", "or8", "or9", "or10", "xor2", _
   "nand0", "nand1", "nand2", "nand3", "nand4", "nand5", "nand6", "nand7", "nand8", _
   "nand9", "nand10", "nor0", "nor1", "nor2", "nor3", "nor4", "nor5", "nor6", "nor7", "nor8", _
   "nor9", "nor10", "xnor2", "calnelio", "calnelio_c", "calnelio_cp", "output"}

	Enum Part_type
		nop_part = 1
		buf
		inv
		and0
		and1
		and2
		and3
		and4
		and5
		and6
		and7
		and8
		and9
		and10
		or0
		or1
		or2
		or3
		or4
		or5
		or6
		or7
		or8
		or9
		or10
		xor2
		nand0
		nand1
		nand2
		nand3
		nand4
		nand5
		nand6
		nand7
		nand8
		nand9
		nand10
		nor0
		nor1
		nor2
		nor3
		nor4
		nor5
		nor6
		nor7
		nor8
		nor9
		nor10
		xnor2
		calnelio
		calnelio_c
		calnelio_cp
		output
	End Enum
	Enum Parts_mode_type
		output_sa01x = 0
		output_xstim = 1
		Normal = 2
	End Enum
	Enum Pin_name_type
		tbd_pin = 0
		d_pin
		ck_pin
		clr_pin
		pre_pin
		j_pin
		k_pin
	End Enum
	Enum Signal_type_type
		tbd = 0
		clk
		Data
		Signal_type_type_END
	End Enum
	Enum Synthesis_Result
		result_tbd = 0
		result_timing_only
		result_netlisted_circuit
		result_synthesized_circuit
	End Enum
	Enum Xstim_class_type
		tbd_xstim = 0
		needed_for_2
		needed_wav
		needed_clk
		needed_out_sync_clk
	End Enum
	Enum apptool
		NA = 0
		BEQ = 1
		SIM = 2
		SYN = 3
	End Enum
	''' <summary>
	''' Indexes Section_Name; Comment is END_OF_SPEC.
	''' </summary>
	Enum Section_name_enum
		IN_OUT_SIGNALS = 0
		NETLIST = 2
		Options = 3
		PARTS = 4
		Comment = 6
	End Enum
	''' <summary>
	''' Input counts of calnelio, calnelio_c and calnelio_cp.
	''' </summary>
	Enum optional_ff_enum
		DFFS = 2
		DFFAS = 3
		DFFSR = 4
	End Enum
	Enum sig_type_enum
		CLOCK = 1
	End Enum
	Enum sim_result_enum
		Initial = 0
		View_IN_OUT = 1
	End Enum
	''' <summary>
	''' WAV_err (3): the stored solutions are simulated again instead of searched for.
	''' </summary>
	Enum syn_result_enum
		Initial = 0
		View_IN_OUT = 1
		WAV_err = 3
	End Enum
	Enum Waveform_print_mode_enum
		Default_Waveform_Print = 0
		Print_IN_OUT_Waveforms = 3
	End Enum
	Enum operator_format_enum
		Infix = 0
	End Enum

End Module
