Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
''' <summary>
''' Values and helpers shared by Form1 and emailkonto: the SMTP account read from
''' HKCU\Software\CYDANOR\smtp, the address check and the coding of the stored password.
''' </summary>
Module allgemeines
    Public creduid As String
    Public credpass As String
    Public absender As String
    Public smtpserver As String
    Public portnummer As Integer
    ''' <summary>
    ''' 0 = keine Verschlüsselung, 1 = SSL; also the index of emailkonto.ssl.
    ''' </summary>
    Public schluessel As Integer

    ''' <summary>
    ''' True when the text is exactly one address of the form name@domain.tld.
    ''' </summary>
    Public Function IsValidEmail(ByVal adresse As String) As Boolean
        Return Regex.IsMatch(adresse, "^[\w.+-]+@[\w-]+(\.[\w-]+)*\.[A-Za-z]{2,}$")
    End Function

    ''' <summary>
    ''' The password is stored as Base64 of its bytes protected with ProtectedData for the current
    ''' user (DPAPI on Windows, Mono's user key store elsewhere).
    ''' </summary>
    Public Function passwort_verschlüsseln(ByVal passwort As String) As String
        Return Convert.ToBase64String(ProtectedData.Protect(Text.Encoding.UTF8.GetBytes(passwort), Nothing, DataProtectionScope.CurrentUser))
    End Function

    Public Function passwort_entschlüsseln(ByVal verschlüsselt As String) As String
        Return Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(verschlüsselt), Nothing, DataProtectionScope.CurrentUser))
    End Function
End Module
