''' <summary>
''' Values and checks shared by the table, the cards and the registration form.
''' </summary>
Public Module Consts

    Public Enum CardSize
        [Default]
        Big
    End Enum

    Public Enum LicenseState
        Licensed
        Unlicensed
        TrialLicenseExpired
        TrialLicenseGood
    End Enum

    Public Enum WhoWon
        WinnerIsYou
        WinnerIsPC
    End Enum

    ''' <summary>
    ''' Set by frmSurface.ShowWinner just before frmWinner is shown.
    ''' </summary>
    Public TheWinner As WhoWon

    ''' <summary>
    ''' The public half of the key the licence service signs its codes with.
    ''' </summary>
    Private Const LicenseKey As String = "<RSAKeyValue><Modulus>wRlkj3lBUVEVOkj1yBCLg7oJrCxnj1QHLNeugEcwGrR9jZBy/ecNwRuoz/MeT+vWMs7ZarG8nRjy3NMdHdDe/0tu+t4P9CaEIRZn4VD2r9gOS6SpNOmwMsFdn0kvcq/k2icrt8XSZ1KIRc9HJ6TYvSgm++SZUrj4eZFl/h2dhv1ITMG15BRRUrhQv1xPXHbZPiTTQrba7A8t13Kg2W3036dYwGYDkvJQ/djOVmvxZZ/W6ot4s5UpL66Kh20GESDWQZG0tBxcUB4lhYHJq6O3Me5MGrt9/4QvlO16+sSKs4HbIZmhh3mVIY7pE9iLhSDkhNAmB3/2MgNBVlS9deANHQ==</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>"

    Public Function IsValidEmailAddr(ByVal address As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(address, "^[^@\s]+@[^@\s]+\.[^@\s.]+$")
    End Function

    ''' <summary>
    ''' A code is the service's signature of the address it was issued for, in any letter case.
    ''' </summary>
    Public Function IsValidLicense(ByVal code As String, ByVal address As String) As Boolean
        If code = "" Then Return False
        Try
            Using rsa As New System.Security.Cryptography.RSACryptoServiceProvider
                rsa.FromXmlString(LicenseKey)
                Return rsa.VerifyData(System.Text.Encoding.UTF8.GetBytes(address.ToUpper), "SHA256", Convert.FromBase64String(code))
            End Using
        Catch ex As FormatException
            Return False
        End Try
    End Function

End Module
