''' <summary>
''' frmACDAgent.nxferType: 1 transfers to a route point (a split), 2 to an agent or a number.
''' </summary>
Public Enum LIFE_XFER
    xfLiveAgent = 2
End Enum

''' <summary>
''' frmACDAgent.bConsultCallType: 0 when no consult is pending.
''' </summary>
Public Enum ConsultType
    None = 0
    Conference = 1
    Transfer = 2
End Enum
