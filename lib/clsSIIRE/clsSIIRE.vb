''' <summary>The suite's 仕入先マスター class; MT0312 only hands it the shared connection.</summary>
Public Class mclsSIIRE
    Inherits mclsMaster
End Class
