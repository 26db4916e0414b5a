' Entry point that creates a ClassFiscal and calls its ShowBrowseBusinesses method.
Imports WebCheck0

Module Module1

    Sub Main()
        Dim TestWebCheck As New ClassFiscal
        TestWebCheck.ShowBrowseBusinesses()
    End Sub

End Module
