' Wraps TAPI 3 to pick a telephony address and turn phone numbers into dialable strings. Create
' initializes TAPI and chooses the first address that supports audio, or the last address if none
' does. It then caches that address's translation interface and its first location.
' AddressTranslate depends on that cached state, so Create must run first. AddressTranslate
' reshapes a number into the canonical "+country (city) subscriber" form from the location's
' country and city codes and passes it to TAPI address translation.
Imports TAPI3Lib

Module ModTAPI

    '---------------------------------------------------------
    ' Other Constants
    '---------------------------------------------------------
    Public Const LINETRANSLATEOPTION_CARDOVERRIDE As Integer = &H1
    Public Const LINETRANSLATEOPTION_FORCELD As Integer = &H8

    Public Class TAPILine
        Private WithEvents oTAPI As TAPI3Lib.TAPI
        ''' <summary>
        ''' Address chosen by Create; the same COM object is also held in m_objAddTrans under its
        ''' translation interface.
        ''' </summary>
        Private m_objAdd As ITAddress
        Private m_objAddTrans As ITAddressTranslation
        ''' <summary>
        ''' First location of the chosen address; its CountryCode and CityCode drive every branch of
        ''' AddressTranslate.
        ''' </summary>
        Private m_objLocInfo As ITLocationInfo

        '---------------------------------------------------------
        ' Function Create
        ' _________________________________________________________
        ' Purpose:  Create a private user object initiating TAPI
        '           and selecting an available address.
        '---------------------------------------------------------

        Public Function Create() As Boolean
            Dim i As Integer
            Dim p_objTAPI As New TAPI3Lib.TAPIClass

            ' TAPI must be initialized before its Addresses collection is read.
            p_objTAPI.Initialize()
            oTAPI = p_objTAPI 'Make sure the private variables aren't 'Nothing' for duration of program
            Dim objAddressCollection As TAPI3Lib.ITCollection

            objAddressCollection = p_objTAPI.Addresses
            ' TAPI collections are 1-based, so the scan runs from 1 to Count; leaving early keeps
            ' i on the first audio-capable address.
            For i = 1 To objAddressCollection.Count
                Dim objLine As TAPI3Lib.ITAddress
                Dim m_objMediaSupport As TAPI3Lib.ITMediaSupport
                Dim blnVoIP As Boolean

                objLine = objAddressCollection.Item(i)

                'Does this address support audio?
                blnVoIP = False
                ' Assigning the address to an ITMediaSupport variable queries the same COM object
                ' for that interface.
                m_objMediaSupport = objLine
                If (m_objMediaSupport.QueryMediaType(8)) Then ' TAPIMEDIATYPE_AUDIO
                    blnVoIP = True
                End If

                objLine = Nothing
                m_objMediaSupport = Nothing

                If blnVoIP = True Then
                    Exit For
                End If
            Next i
            ' When no address supports audio the loop ends with i at Count + 1, so i is pulled
            ' back to the last address.
            If i > objAddressCollection.Count Then
                i = objAddressCollection.Count
            End If

            m_objAdd = objAddressCollection.Item(i)
            m_objAddTrans = m_objAdd
            ' Only the first configured location is used.
            m_objLocInfo = m_objAddTrans.Locations(1)

            ' Success needs both codes to be non-empty; a False result still leaves the address
            ' and location cached.
            If (m_objLocInfo.CountryCode.ToString <> vbNullString AndAlso m_objLocInfo.CityCode <> vbNullString) Then
                Create = True
            Else
                Create = False
            End If
        End Function

        ''' <summary>
        ''' Precondition: strNum holds at least one character, since its first character is read. A
        ''' number already starting with "+" is passed through unchanged, and any other number is
        ''' reshaped below.
        ''' </summary>
        Public Function AddressTranslate(ByVal strNum As String) As String
            Dim objAddressTranslationInfo As ITAddressTranslationInfo
            Dim strTemp As String = ""

            If strNum.Substring(0, 1) = "+" Then
                strTemp = strNum
            Else
                Dim blnLocationCheck As Boolean = False

                ' With CountryCode 44 and CityCode "020", "1234567" has no leading 0 and is
                ' shorter than 8 + 3 characters, so it is treated as local. It becomes "+44 (20)
                ' 1234567", and the city code loses its leading digit.
                If strNum.Length < 8 + m_objLocInfo.CityCode.Length AndAlso strNum.Substring(0, 1) <> "0" Then
                    strTemp = "+" & m_objLocInfo.CountryCode & " (" & m_objLocInfo.CityCode.Substring(1) & ") " & strNum
                ElseIf strNum.Length <= 7 + m_objLocInfo.CityCode.Length + m_objLocInfo.CountryCode.ToString.Length AndAlso strNum.Substring(0, 1) = "0" Then
                    strTemp = "+" & m_objLocInfo.CountryCode & " (" & strNum.Substring(1, m_objLocInfo.CityCode.Length - 1) & ") " & strNum.Substring(m_objLocInfo.CityCode.Length)
                Else
                    strTemp = "+" & strNum.Substring(0, m_objLocInfo.CountryCode.ToString.Length) & " (" & strNum.Substring(m_objLocInfo.CountryCode.ToString.Length, m_objLocInfo.CityCode.Length - 1) & ") " & strNum.Substring(m_objLocInfo.CountryCode.ToString.Length + m_objLocInfo.CityCode.Length - 1)
                End If
            End If

            ' Translation uses calling card 0 with the card-override option, and the input is the
            ' canonical form built above.
            objAddressTranslationInfo = m_objAddTrans.TranslateAddress(strTemp, 0, LINETRANSLATEOPTION_CARDOVERRIDE)

            ' The first character of TAPI's dialable string is dropped before returning.
            AddressTranslate = objAddressTranslationInfo.DialableString.Substring(1)
        End Function
    End Class

End Module
