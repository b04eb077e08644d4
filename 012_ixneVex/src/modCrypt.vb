Module modCrypt
    ''' <summary>
    ''' Encodes a password for the CTI control (AgentLoginPasswd, AgentCurrentPasswd,
    ''' AgentNewPasswd): the Base64 text of its bytes.
    ''' </summary>
    Function EnCrypt(ByVal strText As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(strText))
    End Function
End Module
