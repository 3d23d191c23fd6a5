' Declares program-wide public variables; only the last starts at a nonzero value, 1.
Option Explicit On
Imports p_gest
Module MNA_02_Module1
    Public parprote As Integer
    Public pardebug As Integer

    Public DatiCnd As String
    Public MNA_34_disattivaclick As Integer = 1
End Module
