' Stand-in for the licensing component LicKey, which can't be had here. It keeps the licence keys
' in the registry and refuses every one of them: no key algorithm is known and none is made, so
' LicensedUser answers 0 users for any key, date or setting.
Imports Microsoft.Win32

Public Class LicKey

    Public Enum Products
        Mail
    End Enum

    ''' <summary>
    ''' Seed is taken and not used.
    ''' </summary>
    Public Sub New(Seed As String)
    End Sub

    ''' <summary>
    ''' Always 0: the stand-in licenses no user.
    ''' </summary>
    Public Function LicensedUser(LicenseCSV As String, Product As Products) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' The comma-separated keys kept for Product under HKLM\Software\Selravio\&lt;Product&gt;, read
    ''' back as written; "" when none are kept.
    ''' </summary>
    Public Property RegistryLicenseCSV(Product As Products) As String
        Get
            Return CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Selravio\" & Product.ToString(), "LicenseCSV", ""))
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Selravio\" & Product.ToString(), "LicenseCSV", value)
        End Set
    End Property

End Class
