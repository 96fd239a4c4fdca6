Module HRACalc
    Function Main(args As String()) As Integer
        Return 1
    End Function
End Module
