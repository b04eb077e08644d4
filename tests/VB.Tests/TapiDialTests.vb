Imports Xunit
Imports ixneVex

''' <summary>
''' A number of more than 4 digits is dialed through ModTAPI.TAPILine.AddressTranslate
''' (frmACDAgent.MakeCallAbdCbk): it is put in "+country (area) number" form by the first dialing
''' location (country 82, area code 02 when none is stored) and made dialable by TAPI. One case a
''' branch of AddressTranslate: a local number, one with the area code, one with the country code.
''' </summary>
Public Class TapiDialTests

    Private Shared Function NewLine() As ModTAPI.TAPILine
        Dim tapi As New ModTAPI.TAPILine
        Assert.True(tapi.Create())
        Return tapi
    End Function

    <Theory>
    <InlineData("1234567", "1234567")>
    <InlineData("021234567", "1234567")>
    <InlineData("82212345678", "12345678")>
    Public Sub NumberIsDialedByTheLocationsRules(ByVal strNum As String, ByVal strDialed As String)
        Assert.Equal(strDialed, NewLine().AddressTranslate(strNum))
    End Sub
End Class
