' Four receive-state codes, 0 to 3; 0 marks reception not yet complete.
#Region " Enumerazione direzione di lettura eventi (da DLL eventi) "

Public Enum EnumRxStatus
    RX_NOT_COMPLETE = 0
    RX_COMPLETE = 1
    RX_COMPLETE_RING = 2
    RX_COMPLETE_NOT_FOR_ME = 3
End Enum

#End Region
