''' <summary>The set master SETMF: the single items of a set product, one row for each.</summary>
Public Class mclsSETMF
    Inherits mclsMaster

    Public Structure SETMF
        Dim mintGYO As Integer
        Dim mlngJAN As Long
        Dim mdecKOSU As Decimal
        Dim mdecDKIN As Decimal
        Dim mdecDKINS As Decimal
        Dim mdecUKIN As Decimal
        Dim mdecUKINS As Decimal
    End Structure

    Public mudtSETMF() As SETMF
    Public mintKaisya As Integer
    Public mintTenpo As Integer
    Public mlngCd As Long

    ''' <summary>
    ''' Reads the rows of set mlngCd in line order into mudtSETMF(1) to mudtSETMF(count) and
    ''' returns the count.
    ''' </summary>
    Public Function fncGetAll() As Integer
        Dim dtbSet As DataTable = pfcSelect(mcnnMate, "SELECT GYO, JAN, KOSU, DKIN, DKINS, UKIN, UKINS FROM SETMF " &
            "WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD ORDER BY GYO", mintKaisya, mintTenpo, mlngCd)
        ReDim mudtSETMF(dtbSet.Rows.Count)
        For i As Integer = 1 To dtbSet.Rows.Count
            With dtbSet.Rows(i - 1)
                mudtSETMF(i).mintGYO = CInt(.Item("GYO"))
                mudtSETMF(i).mlngJAN = CLng(.Item("JAN"))
                mudtSETMF(i).mdecKOSU = CDec(.Item("KOSU"))
                mudtSETMF(i).mdecDKIN = CDec(.Item("DKIN"))
                mudtSETMF(i).mdecDKINS = CDec(.Item("DKINS"))
                mudtSETMF(i).mdecUKIN = CDec(.Item("UKIN"))
                mudtSETMF(i).mdecUKINS = CDec(.Item("UKINS"))
            End With
        Next
        Return dtbSet.Rows.Count
    End Function

End Class
