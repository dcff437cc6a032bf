''' <summary>The suite's slip lookup window; MT0312 only hands it the connection and the common class.</summary>
Public Class mFrmDENP_GET
    Inherits Form

    Public mcnnMate As OracleConnection
    Public gobjCommDB As mclsCommDB
End Class
