' Checks PlainHelper's registry and address helpers directly. RegistryRW_STR reads and writes one
' value named by a full path, RegistryKeys lists subkeys, and ISValidIP judges an address or its
' leading part. The registry tests write through PlainHelper or SetReg and read back through the
' other, or through Registry.GetValue.
Imports Microsoft.Win32

''' <summary>
''' PlainHelper's own rules that the Settings, Archive and other-ports jobs rest on.
''' </summary>
Public Class PlainHelperTests

    <Fact>
    Public Sub RegistryValuesAreReadFromTheNamedOrTheUserHive()
        OnUiThread(Sub()
                       ' With True, the path's own hive is used. With False, the same path is read
                       ' from the per-user hive, which holds nothing here, so the result is "".
                       PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\Tests\Host", True, False) = "mx1"
                       Assert.Equal("mx1", PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\Tests\Host", True, False))
                       Assert.Equal("", PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\Tests\Host", False, False))

                       SetReg("HKCU\Software\Selravio\Tests\Folder", "/srv/mail")
                       ' Both the long and the short hive names work. The value sits only under
                       ' HKCU, so it is found only when the second argument is False.
                       Assert.Equal("", PlainHelper.RegistryRW_STR("HKEY_LOCAL_MACHINE\Software\Selravio\Tests\Folder", True, False))
                       Assert.Equal("/srv/mail", PlainHelper.RegistryRW_STR("HKEY_LOCAL_MACHINE\Software\Selravio\Tests\Folder", False, False))
                       ' A missing key or value reads as an empty string.
                       Assert.Equal("", PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\Missing\Value", True, False))
                   End Sub)
    End Sub

    <Fact>
    Public Sub NumbersAreStoredAsNumbersAndReadAsText()
        OnUiThread(Sub()
                       ' With the third argument True, a number is stored as an Integer value,
                       ' while text is stored as text.
                       PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\Tests\Port", True, True) = 2525
                       PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\Tests\Name", True, True) = "mx"
                       Assert.Equal(2525, Assert.IsType(Of Integer)(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Selravio\Tests", "Port", Nothing)))
                       ' When read back, the Integer comes out as the text "2525".
                       Assert.Equal("2525", PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\Tests\Port", True, True))
                       Assert.Equal("mx", PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\Tests\Name", True, True))
                   End Sub)
    End Sub

    <Fact>
    Public Sub RegistryKeysListsSubkeysOrNothing()
        OnUiThread(Sub()
                       SetReg("HKLM\Software\Selravio\SSLProxy\mail\SSLPort", 995)
                       SetReg("HKLM\Software\Selravio\SSLProxy\imap\SSLPort", 993)
                       ' Subkey order is not fixed, so the names are sorted before they are
                       ' compared.
                       Assert.Equal({"imap", "mail"}, PlainHelper.RegistryKeys("HKLM\Software\Selravio\SSLProxy", True).OrderBy(Function(Name) Name))
                       ' A key that holds only values has no subkeys, and a missing key also gives
                       ' an empty result.
                       Assert.Empty(PlainHelper.RegistryKeys("HKLM\Software\Selravio\SSLProxy\mail", True))
                       Assert.Empty(PlainHelper.RegistryKeys("HKLM\Software\Selravio\Missing", True))
                   End Sub)
    End Sub

    ''' <summary>
    ''' An address may have up to four dot-separated parts from 0 to 255, and leading zeros are
    ''' allowed. Fewer than four parts pass, while an empty part, a fifth part, a part over 255 or
    ''' plain text fail.
    ''' </summary>
    <Theory>
    <InlineData("10.1.2.3", True)>
    <InlineData("203.0.113", True)>
    <InlineData("010.001.002.003", True)>
    <InlineData("256.1.1.1", False)>
    <InlineData("1.2.3.4.5", False)>
    <InlineData("1..2", False)>
    <InlineData("abc", False)>
    Public Sub ISValidIPTakesAddressesAndTheirLeadingParts(Value As String, Valid As Boolean)
        Assert.Equal(Valid, PlainHelper.ISValidIP(Value))
    End Sub

End Class
