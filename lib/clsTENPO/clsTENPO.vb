''' <summary>The suite's 店舗マスター class; MT0312 only hands it the shared connection.</summary>
Public Class mclsTENPO
    Inherits mclsMaster
End Class
