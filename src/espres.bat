#!/bin/sh
# Runs espresso on the Boolean window's PLA file and writes what it prints to the file that
# BEQ_Dis reads back (Espresso_Input_File_PathName, Espresso_Output_File_PathName in SubMain).
cd "$(dirname "$0")" && ./espresso espresso_in.pla > espresso_out.pla
