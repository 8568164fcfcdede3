Imports WindowsApplication1

' Shared by the tests of 009 and 010, whose Module1 parse and print digit arrays the same way:
' text to a Long (L) or Object (O) array and its length, and an array back to text (S).
Module DigitArrays

    Function L(ByVal s As String, Optional ByRef length As Integer = 0) As Long()
        Dim a(100) As Long, e As Integer
        Asci_Int_array(s, 0, a, length, e)
        Return a
    End Function

    Function O(ByVal s As String, Optional ByRef length As Object = 0) As Object()
        Dim a(100) As Object, e As Object = 0
        For i = 0 To 100 : a(i) = 0 : Next
        Asci_array(s, 0, a, length, e)
        Return a
    End Function

    Function S(ByVal a() As Long, ByVal length As Integer) As String
        Dim t = ""
        Array_Int_Asci(a, length, t)
        Return t.Trim()
    End Function

    Function S(ByVal a() As Object, ByVal length As Object) As String
        Dim t As Object = ""
        Array_Asci(a, length, t)
        Return CStr(t).Trim()
    End Function
End Module
