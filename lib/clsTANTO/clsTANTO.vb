''' <summary>The suite's 担当者マスター class; MT0312 only hands it the shared connection.</summary>
Public Class mclsTANTO
    Inherits mclsMaster
End Class
