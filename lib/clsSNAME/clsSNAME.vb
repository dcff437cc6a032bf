''' <summary>The name master SNAME: names and option values by company, main key and sub key.</summary>
Public Class mclsSNAME
    Inherits mclsMaster

    Public Structure SNAME
        Dim mintKAISYA As Integer
        Dim mintMAIN As Integer
        Dim mlngSUB As Long
        Dim mdecVALUE1 As Decimal
    End Structure

    Public mudtSNAME(0) As SNAME
    Public mintKaisya As Integer
    Public mintMain As Integer
    Public mlngSub As Long
    Public mstrSname_Name As String

    ''' <summary>Reads VALUE1 of the entry keyed in mudtSNAME(0); False when there is none.</summary>
    Public Function fncその他名_get() As Boolean
        Dim dtbName As DataTable = fncRead(mudtSNAME(0).mintKAISYA, mudtSNAME(0).mintMAIN, mudtSNAME(0).mlngSUB)
        If dtbName.Rows.Count = 0 Then Return False
        mudtSNAME(0).mdecVALUE1 = CDec(dtbName.Rows(0)("VALUE1"))
        Return True
    End Function

    ''' <summary>Reads the name of mintKaisya / mintMain / mlngSub; False when there is none.</summary>
    Public Function fncSname_Check() As Boolean
        Dim dtbName As DataTable = fncRead(mintKaisya, mintMain, mlngSub)
        If dtbName.Rows.Count = 0 Then Return False
        mstrSname_Name = CStr(dtbName.Rows(0)("NM"))
        Return True
    End Function

    Private Function fncRead(ByVal intKaisya As Integer, ByVal intMain As Integer, ByVal lngSub As Long) As DataTable
        Return pfcSelect(mcnnMate, "SELECT NM, VALUE1 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB",
                         intKaisya, intMain, lngSub)
    End Function

End Class
