' Stands in for the maker's licence library (Registration). The maker's licence service that issues
' authorization codes is not here, so this stand-in always refuses.
Namespace Registration

    Public Class TalbeRenSoftware
        ''' <summary>A fresh random value ending in a NUL character, which no one can type or store as a
        ''' code, so no authorization ever matches it. Holds no key.</summary>
        Public Function generate_authorization(email As String, product As String) As String
            Return Guid.NewGuid().ToString("N") & vbNullChar
        End Function
    End Class

End Namespace
