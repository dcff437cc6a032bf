''' <summary>The suite's 税率マスター class; MT0312 only hands it the shared connection.</summary>
Public Class mclsTAXMF
    Inherits mclsMaster
End Class
