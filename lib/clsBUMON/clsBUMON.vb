''' <summary>The suite's 部門マスター class; MT0312 only hands it the shared connection.</summary>
Public Class mclsBUMON
    Inherits mclsMaster
End Class
