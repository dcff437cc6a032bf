''' <summary>
''' The initial settings of a terminal, read from 初期設定.xml beside the program: one element for
''' each field, named as the field.
''' </summary>
Public Class 初期設定
    Public Xml会社 As Integer
    Public Xml店舗 As Integer
    Public Xml名称 As String
    Public Xml端末 As Integer
    Public Xml端末名称 As String
    Public Xml担当者 As Long
    Public Xml複数起動 As Integer
    ''' <summary>The database's connection string.</summary>
    Public Xmlオラクル As String
    Public XmlCSV_READ_PATH As String
    Public XmlCSV_READ_PATHLast As String
    Public XmlCSV_READ_Last As Integer
    Public XmlCSV_WRITE_PATH As String
    Public XmlCSV_WRITE_PATHLast As String
    Public XmlCSV_WRITE_Last As Integer
    Public XmlEXCEL_PATH As String
    Public XmlPDF_PATH As String
    Public XmlLOG_PATH As String
    Public XmlLOG As String
    Public Xml端末Level As Integer
    Public Xml担当Level As Integer
    Public XmlメンテMode As Integer
    Public Xml実行チェック As Boolean
    Public XmlSuperPassWord As Integer
    Public XmlPrintNo As Integer
    Public Xml検索 As Integer
    Public Xml処理店舗 As Integer
    Public Xml週開始曜日 As Integer
    Public Xmlプリンター As String
    Public Xml合計検証 As Integer
    Public Xml複数実行 As Integer
    Public Xml履歴実行 As Integer
    Public XmlMATE As Integer
    Public Xml発仕分配 As Integer
    Public Xml伝票変更Pass As Integer
    Public Xml伝票削除Pass As Integer
    Public Xml下代表示 As Integer
End Class

''' <summary>The start of every program of the suite: its settings and the shared connection.</summary>
Public Class mclsCommDB

    Public mstrPATH As String
    Public mstrPGMID As String
    Public Xml初期設定 As New 初期設定
    Public mcnnMate As New OracleConnection
    Public mintSYSDATE As Integer
    Public mintSYSDATE_Time As Integer

    ''' <summary>Reads 初期設定.xml in mstrPATH; False when it cannot.</summary>
    Public Function pfc共通開始(ByVal frm As Form) As Boolean
        Try
            Using stmXml As New IO.FileStream(IO.Path.Combine(mstrPATH, "初期設定.xml"), IO.FileMode.Open)
                Xml初期設定 = CType(New Xml.Serialization.XmlSerializer(GetType(初期設定)).Deserialize(stmXml), 初期設定)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Opens mcnnMate with the settings' connection string; False when it cannot.</summary>
    Public Function pfcDBOpen() As Boolean
        Try
            mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
            mcnnMate.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>The database's date (yyyymmdd) and time (hhmmss).</summary>
    Public Sub pfcGetSysdate()
        Dim dtbNow As DataTable = pfcSelect(mcnnMate,
            "SELECT TO_CHAR(SYSDATE, 'YYYYMMDD') AS D, TO_CHAR(SYSDATE, 'HH24MISS') AS T FROM DUAL")
        mintSYSDATE = CInt(dtbNow.Rows(0)("D"))
        mintSYSDATE_Time = CInt(dtbNow.Rows(0)("T"))
    End Sub

End Class

''' <summary>What the suite's master classes share: the connection and the common class.</summary>
Public Class mclsMaster
    Public mcnnMate As OracleConnection
    Public mobjcommDB As mclsCommDB
End Class

Public Module modCommDB

    ''' <summary>The rows of strSQL on cnnMate; the values bind to its :names in their order.</summary>
    Public Function pfcSelect(ByVal cnnMate As OracleConnection, ByVal strSQL As String, ByVal ParamArray objValues() As Object) As DataTable
        Dim cmdSelect As New OracleCommand(strSQL, cnnMate)
        Dim mtcNames As Text.RegularExpressions.MatchCollection = Text.RegularExpressions.Regex.Matches(strSQL, ":(\w+)")
        For i As Integer = 0 To objValues.Length - 1
            cmdSelect.Parameters.AddWithValue(mtcNames(i).Groups(1).Value, objValues(i))
        Next
        pfcSelect = New DataTable
        Call New OracleDataAdapter(cmdSelect).Fill(pfcSelect)
    End Function

End Module
