' Declares program-wide constants: symbol-count limits and a switch for Espresso use.
Option Explicit On
Option Strict On

Module BEQ_Glob


    ' ### alternate defines_ for Sub bq_BUILD_TRUTH_TABLE ###

    Friend Const bq_SYMBOLS_MAX_QM As Integer = 0
    Friend Const bq_SYMBOLS_MAX_ALL As Integer = 20

    Friend Const Espresso23 As Boolean = True
End Module
