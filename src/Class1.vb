Public Class Class1
    ' Host name of the vendor's own computer; both branches of the licence request use the same address.
    Public Shared sassy_computer As String = ""
End Class
