''' <summary>The system master SYSTM: one row for each company.</summary>
Public Class mclsSYSTM
    Inherits mclsMaster

    Public Structure SYSTM
        Dim mintKAISYA As Integer
        Dim mintHASU As Integer
        Dim mintSIDENGYO As Integer
    End Structure

    Public mudtSYSTM(0) As SYSTM

    Public Sub subシステム_Clear_All()
        ReDim mudtSYSTM(0)
    End Sub

    ''' <summary>Reads the row of mudtSYSTM(0).mintKAISYA; False when there is none.</summary>
    Public Function fncシステム_get() As Boolean
        Dim dtbSystem As DataTable = pfcSelect(mcnnMate, "SELECT HASU, SIDENGYO FROM SYSTM WHERE KAISYA = :KAISYA",
                                               mudtSYSTM(0).mintKAISYA)
        If dtbSystem.Rows.Count = 0 Then Return False
        mudtSYSTM(0).mintHASU = CInt(dtbSystem.Rows(0)("HASU"))
        mudtSYSTM(0).mintSIDENGYO = CInt(dtbSystem.Rows(0)("SIDENGYO"))
        Return True
    End Function

End Class
