' Stands in for the ADODB type library (Microsoft ActiveX Data Objects): only its ConnectionState
' enum, whose adStateOpen bit the add-in tests against a connection's state (1, the same bit as
' System.Data.ConnectionState.Open).
Namespace ADODB

    Public Enum ConnectionState
        adStateOpen = 1
    End Enum

End Namespace
