' Declares module-level state shared across the program: a digit length, paired untyped and Long
' arrays bounded by ardim, Integer and String fields named for GCD and Geta routines, and a mask
' string.
Partial Module Module1

    Public digl As Integer  ' digit length

    Public global_trace As Object

    ''' <summary>
    ''' With no element type given, one and two hold Object elements; like ione and itwo, each spans
    ''' indices 0 through ardim, so ardim+1 slots.
    ''' </summary>
    Public one(ardim)
    Public two(ardim)

    Public ione(ardim) As Long
    Public itwo(ardim) As Long


    Public amax As Object


    Public GCD_array_test As Integer
    Public GCD_array_test2 As Integer
    Public Geta_mod2_array_test As Integer
    Public GCD_Int_array_test As Integer
    Public GCD_Int_array_test2 As Integer
    Public Geta_mod2_Int_array_test As Integer


    Public GCDpar1 As String
    Public GCDpar2 As String
    Public GCDpar3 As String
    Public GCDpar4 As String
    Public Getapar1 As String
    Public Getapar2 As String
    Public Getapar3 As String
    Public Getapar4 As String

    Public Imask As String


    Public ii


    Public Lcs As Integer
    Public Lcp As Integer

End Module
