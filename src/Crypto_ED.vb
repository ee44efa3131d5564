''' <summary>
''' Holds the place of the cipher class that convert_database creates with algorithme_crypto. It
''' takes the key and does nothing with it: no cipher is written here.
''' </summary>
Public Class Crypto_ED
    Public Sub New(key As String)
    End Sub
End Class
