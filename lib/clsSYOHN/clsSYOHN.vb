''' <summary>The product master SYOHN, by company, store and code.</summary>
Public Class mclsSYOHN
    Inherits mclsMaster

    Public Structure SYOHN
        Dim mintKAISYA As Integer
        Dim mintTENPO As Integer
        Dim mlngCD As Long
        Dim mintSETKUB As Integer
        Dim mintMAKER As Integer
        Dim mintBUMON As Integer
        Dim mintITAK As Integer
        Dim mintSIRTAX As Integer
    End Structure

    Public mudtSYOHN(0) As SYOHN
    Public mintKaisya As Integer
    Public mintTenpo As Integer
    Public mlngCd As Long
    ''' <summary>1: the products are kept under store 0, the head office, for every store.</summary>
    Public mintSyohnTenpoLock As Integer

    ''' <summary>True when mintKaisya / mintTenpo / mlngCd is in the master.</summary>
    Public Function fncSyohn_Check() As Boolean
        Return fncRead(mintKaisya, mintTenpo, mlngCd).Rows.Count > 0
    End Function

    Public Sub sub商品_Clear_All()
        ReDim mudtSYOHN(0)
    End Sub

    ''' <summary>Reads the product keyed in mudtSYOHN(0); False when there is none.</summary>
    Public Function fnc商品_get() As Boolean
        With mudtSYOHN(0)
            Dim dtbSyohn As DataTable = fncRead(.mintKAISYA, .mintTENPO, .mlngCD)
            If dtbSyohn.Rows.Count = 0 Then Return False
            .mintSETKUB = CInt(dtbSyohn.Rows(0)("SETKUB"))
            .mintMAKER = CInt(dtbSyohn.Rows(0)("MAKER"))
            .mintBUMON = CInt(dtbSyohn.Rows(0)("BUMON"))
            .mintITAK = CInt(dtbSyohn.Rows(0)("ITAK"))
            .mintSIRTAX = CInt(dtbSyohn.Rows(0)("SIRTAX"))
        End With
        Return True
    End Function

    Private Function fncRead(ByVal intKaisya As Integer, ByVal intTenpo As Integer, ByVal lngCd As Long) As DataTable
        If mintSyohnTenpoLock = 1 Then intTenpo = 0
        Return pfcSelect(mcnnMate, "SELECT SETKUB, MAKER, BUMON, ITAK, SIRTAX FROM SYOHN " &
                         "WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD", intKaisya, intTenpo, lngCd)
    End Function

End Class
