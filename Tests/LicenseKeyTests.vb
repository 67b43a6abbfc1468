Imports Xunit
Imports LicenseKey

Public Class LicenseKeyTests
    ' No FloatingLicense helper and no licence server answer here, so every check refuses.
    <Fact>
    Public Sub WithoutTheLicenceHelperNoKeyIsFound()
        Using lic As New LicenseKeyAccess
            ' After InitPROTECT_K_SW, PROTECT_K_SW must still be 0, and the charge and Cloud
            ' option checks must both return False.
            lic.InitPROTECT_K_SW()
            Assert.Equal(0S, lic.PROTECT_K_SW)
            Assert.False(lic.ChargeCheck())
            Assert.False(lic.CheckOption(Common.Structures_MODULE.KeyOption.Cloud))
        End Using
    End Sub

    <Fact>
    Public Sub FloatingLicenceStartRefuses()
        Using lic As New LicenseKeyAccess
            ' An exception from FloatingLicense_Start is swallowed, so the test only requires
            ' PROTECT_K_SW to stay 0.
            Try
                lic.FloatingLicense_Start()
            Catch ex As Exception
            End Try
            Assert.Equal(0S, lic.PROTECT_K_SW)
        End Using
    End Sub
End Class
