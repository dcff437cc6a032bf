''' <summary>The purchase slips: header SITZT, lines SITZM, prices SITZN.</summary>
Public Class ClsSITZ
    Inherits mclsMaster

    ' One line of a slip.
    Public Structure Data_M
        Dim intLine As Integer
        Dim intMKUBN As Integer
        Dim intBGYO As Integer
        Dim intMAKER As Integer
        Dim intBUMON As Integer
        Dim lngJAN As Long
        Dim intTOKUBAI As Integer
        Dim intHAHOU As Integer
        Dim intITAK As Integer
        Dim intTAXKUBN As Integer
        Dim decNKOSU As Decimal
        Dim decDKIN As Decimal
        Dim decDKINS As Decimal
        Dim decUKIN As Decimal
        Dim decUKINS As Decimal
        Dim decDKEI As Decimal
        Dim decDKEIS As Decimal
        Dim decUKEI As Decimal
        Dim decUKEIS As Decimal
        Dim intZKOSIN As Integer
        Dim decDKINN As Decimal
        Dim decUKINN As Decimal
        Dim decDKEIN As Decimal
        Dim decUKEIN As Decimal
        Dim intchkDelete As Integer
    End Structure

    ' A slip's header and totals.
    Public Structure Data_T
        Dim intGYO As Integer
        Dim lngTANTO As Long
        Dim decTKOSU As Decimal
        Dim decTDKEI As Decimal
        Dim decTDKEIS As Decimal
        Dim decTDKEIN As Decimal
        Dim decTUKEI As Decimal
        Dim decTUKEIS As Decimal
        Dim decTUKEIN As Decimal
        Dim decSZEI_TAISYO_D As Decimal
        Dim decSZEI_TAISYO_U As Decimal
        Dim decUZEI_TAISYO_D As Decimal
        Dim decUZEI_TAISYO_U As Decimal
        Dim decHZEI_TAISYO_D As Decimal
        Dim decHZEI_TAISYO_U As Decimal
        Dim decNEBIKI As Decimal
        Dim decSORYO As Decimal
        Dim decTAXKIN As Decimal
        Dim intITAK As Integer
        Dim decSKEI As Decimal
        Dim lngTEGATA As Long
        Dim intTEDATE As Integer
        Dim decTESURYO As Decimal
        Dim lngZAN As Long
        Dim strMEMO As String
        Dim intDENPR As Integer
    End Structure

    ' The key of one slip.
    Public Structure Key
        Dim intS_DATE As Integer
        Dim intTENPO As Integer
        Dim intKUBN As Integer
        Dim intSIIRE As Integer
        Dim intDDATE As Integer
        Dim intDENP As Integer
        Dim intSEQ As Integer
    End Structure

    Public mudtKey As Key
    Public mintKaisya As Integer
    Public mstrPGMID As String

    ''' <summary>
    ''' Fills dtbData with the rows of strSQL, in place of those of an earlier call, and returns
    ''' their count; -1 when the query fails.
    ''' </summary>
    Public Function FncSQL_DataTable_EXEC(ByVal strSQL As String, ByVal dtbData As DataTable) As Integer
        dtbData.Clear()
        Try
            Return New OracleDataAdapter(New OracleCommand(strSQL, mcnnMate)).Fill(dtbData)
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Marks the company's entered (KUBN 3), undeleted, unprinted slips of terminal intTNMTNO as
    ''' printed (DENPR 1 to 2), recording mstrPGMID; False when the update fails.
    ''' </summary>
    Public Function FncSITZ_Update_DENPR(ByVal intTNMTNO As Integer) As Boolean
        Dim cmdUpdate As New OracleCommand("UPDATE SITZT SET DENPR = 2, PGMID = :PGMID WHERE KAISYA = :KAISYA " &
            "AND KUBN = 3 AND DENPR = 1 AND (DELDATE = 0 OR DELDATE = 99999999) AND TNMTNO = :TNMTNO", mcnnMate)
        cmdUpdate.Parameters.AddWithValue("PGMID", mstrPGMID)
        cmdUpdate.Parameters.AddWithValue("KAISYA", mintKaisya)
        cmdUpdate.Parameters.AddWithValue("TNMTNO", intTNMTNO)
        Try
            cmdUpdate.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
