Imports Xunit

''' <summary>
''' MT0312's jobs, run through its own code as the program joins it, on the sample database of
''' stubs/db; each test leaves the database and the settings as it found them.
''' </summary>
Public Class MT0312Tests

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this shared flag makes fncStart run once per
    ''' run, and again only if it failed; tests share the globals it sets, and the assembly
    ''' attribute in Dialogs.vb keeps them from running in parallel.
    ''' </summary>
    Private Shared mblnStarted As Boolean

    Public Sub New()
        If mblnStarted Then Return
        ' Any modal window fncStart opens is answered with OK, so start never waits on a user;
        ' disposing the Dialogs stops its timer before the tests run.
        Using dlgStart As New Dialogs(DialogResult.OK)
            mblnStarted = frmMT0312.fncStart()
        End Using
    End Sub

    ''' <summary>
    ''' Returns column 0 of row 0, so the query must yield at least one row or this throws.
    ''' </summary>
    Private Shared Function fncValue(ByVal strSQL As String, ByVal ParamArray objValues() As Object) As Object
        Return pfcSelect(gobjCommDB.mcnnMate, strSQL, objValues).Rows(0)(0)
    End Function

    ''' <summary>
    ''' Runs the statement for its effect and drops the result; the tests use it for RENAME and
    ''' UPDATE.
    ''' </summary>
    Private Shared Sub subExec(ByVal strSQL As String, ByVal ParamArray objValues() As Object)
        pfcSelect(gobjCommDB.mcnnMate, strSQL, objValues)
    End Sub

    ''' <summary>Presses a key on a new main window whose store field holds strTenpo; returns what the dialogs said.</summary>
    Private Shared Function fncPress(ByVal keyPressed As Keys, ByVal strTenpo As String, ByVal dlgAnswer As DialogResult) As List(Of String)
        ' Using disposes dlgShown before frmMain; the returned Said list is still readable, since
        ' Dispose only stops the timer.
        Using frmMain As New frmMT0312, dlgShown As New Dialogs(dlgAnswer)
            ' The first TextBox in control order is taken as the store field; First throws if the
            ' form has none.
            frmMain.Controls.OfType(Of TextBox).First.Text = strTenpo
            ' ProcessCmdKey is protected, so it is reached by reflection; Invoke dispatches to the
            ' form's override, and any modal dialog it opens runs a message loop in which the
            ' Dialogs timer answers it.
            GetType(Form).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmMain, {New Message, keyPressed})
            Return dlgShown.Said
        End Using
    End Function

    Private Shared Function fncPrintTable(ByVal strSQL As String) As DataTable
        fncPrintTable = New DataTable
        gobjSITZ.FncSQL_DataTable_EXEC(strSQL, fncPrintTable)
    End Function

    <Fact>
    Public Sub Start_ReadsTheSettingsTheDatabaseAndTheOptions()
        Assert.True(frmMT0312.fncStart())
        Assert.Equal({1, 1, 1, 100}, {gintIni会社, gintIni店舗, gintIni端末, CInt(glngIni担当者)})
        Assert.True(gblnIni実行chk)
        ' gintSTART_Date is a number in yyyyMMdd form, compared as text with today's date.
        Assert.Equal(Now.ToString("yyyyMMdd"), gintSTART_Date.ToString)
        Assert.Equal({1, 50}, {gint端数処理, gintMAX仕入伝票行})
        Assert.Equal({True, True, False, False}, {gblnUse, gblnDiffSiire, gblnInAllTenpo, gbln数量少数桁})
        Assert.Equal(0, gintSyohnTenpoLock)
        Assert.Equal(2, gdtbColor.Rows.Count)
        Using frmMain As New frmMT0312
            Assert.Equal("1", frmMain.Controls.OfType(Of TextBox).First.Text)
        End Using
    End Sub

    <Fact>
    Public Sub InitDB_TakesTheCompanysOptionsAndKeepsTheDefaultsOfMissingOnes()
        ' Finally puts company 1 back and reruns fncInitDB, so later tests see company 1's options
        ' whatever failed here.
        Try
            gintIni会社 = 2
            ' These are preset so the asserts can tell which options company 2 overwrites
            ' (gblnDiffSiire to True, gblnColorNameType to False) from those it leaves alone
            ' (gintMAX仕入伝票行 stays 100).
            gintMAX仕入伝票行 = 100
            gblnDiffSiire = False
            gblnColorNameType = True
            Assert.Equal("", fncInitDB())
            Assert.Equal({False, True}, {gblnUse, gbln数量少数桁})
            Assert.Equal({1, 3}, {gobjSYOHN.mintSyohnTenpoLock, gintDispSort_03})
            Assert.Equal({True, False}, {gblnDiffSiire, gblnColorNameType})
            Assert.Equal({0, 0, 100}, {gintDispSort_07, gint端数処理, gintMAX仕入伝票行})
        Finally
            gintIni会社 = 1
            fncInitDB()
        End Try
    End Sub

    <Fact>
    Public Sub InitDB_TellsWhatStopsTheStart()
        ' The working connection object is kept so it can be restored both mid-test and in
        ' Finally.
        Dim objCommDB As mclsCommDB = gobjCommDB
        Try
            gobjCommDB = New mclsCommDB
            gobjCommDB.Xml初期設定.Xmlオラクル = "Data Source=localhost:1/MATE;User Id=mate;Password=mate"
            Assert.Equal("データベースに接続できませんでした。強制終了いたします。", fncInitDB())
            ' Restored before the next cases, which need a working database.
            gobjCommDB = objCommDB
            gintIni会社 = 3
            Assert.Equal("システムマスター情報の取得に失敗しました。強制終了します。", fncInitDB())
            ' With the table renamed, fncInitDB must report it missing; the inner Finally renames
            ' it back before the outer Finally reruns fncInitDB.
            subExec("RENAME TABLE SITZN TO SITZN_OFF")
            Try
                Assert.Equal("テーブル SITZN が見つかりません。強制終了いたします。", fncInitDB())
            Finally
                subExec("RENAME TABLE SITZN_OFF TO SITZN")
            End Try
        Finally
            gobjCommDB = objCommDB
            gintIni会社 = 1
            fncInitDB()
        End Try
    End Sub

    <Fact>
    Public Sub F9_PrintsThisTerminalsSlipsAndMarksThemPrintedOnYes()
        Dim intSlips() As Integer = {1001, 1002, 1003, 1004}
        Try
            ' Answering No to the preview leaves DENPR as it was: 1, 1, 1, 2.
            Assert.Equal({"印刷プレビュー"}, fncPress(Keys.F9, "1", DialogResult.No))
            Assert.Equal({1D, 1D, 1D, 2D}, intSlips.Select(Function(d) fncValue("SELECT DENPR FROM SITZT WHERE DENP = :DENP", d)))
            ' Answering Yes sets DENPR to 2 on 1001 and 1002; 1003 stays 1 and 1004 was already 2.
            Assert.Equal({"印刷プレビュー"}, fncPress(Keys.F9, "1", DialogResult.Yes))
            Assert.Equal({2D, 2D, 1D, 2D}, intSlips.Select(Function(d) fncValue("SELECT DENPR FROM SITZT WHERE DENP = :DENP", d)))
            Assert.Equal("MT0312", fncValue("SELECT PGMID FROM SITZT WHERE DENP = :DENP", 1002))
            ' A third press finds nothing left unprinted for store 1.
            Assert.Equal({"印刷する伝票はありません。"}, fncPress(Keys.F9, "1", DialogResult.OK))
            Assert.Equal({"店舗を入力してください。"}, fncPress(Keys.F9, "", DialogResult.OK))
        Finally
            ' Restores only what the Yes run changed: DENPR 1 and PGMID a single space on 1001 and
            ' 1002.
            subExec("UPDATE SITZT SET DENPR = :DENPR, PGMID = :PGMID WHERE DENP IN (:DENP1, :DENP2)", 1, " ", 1001, 1002)
        End Try
    End Sub

    <Fact>
    Public Sub PrintSQL_JoinsNamesOuterPicksPricesByTaxKindAndHonoursTheStoreLock()
        ' 15 rows for store 1; the report tests below expect these 15 rows to fall on pages of 12,
        ' 1 and 2.
        Dim dtbPrint As DataTable = fncPrintTable(fncMakePrintSQL(1))
        Assert.Equal(15, dtbPrint.Rows.Count)
        With dtbPrint.Rows(0)
            Assert.Equal({"本店", "山田商事", "佐藤", "Ｔシャツ", "衣料"}, { .Item("TENPO_NM"), .Item("SIIRE_NM"), .Item("TANTO_NM"), .Item("JAN_NM"), .Item("BUMON_NM")})
        End With
        Assert.Equal({150D, 330D}, {dtbPrint.Rows(0)("NOUKINN"), dtbPrint.Rows(13)("NOUKINN")})
        ' The last row carries a single space as item name next to a filled department name.
        Assert.Equal({" ", "雑貨"}, {dtbPrint.Rows(14)("JAN_NM"), dtbPrint.Rows(14)("BUMON_NM")})
        Try
            ' Reset in Finally to 0, the value the start test expects.
            gintSyohnTenpoLock = 1
            Assert.Equal("Ｔシャツ（本部）", fncPrintTable(fncMakePrintSQL(1)).Rows(0)("JAN_NM"))
        Finally
            gintSyohnTenpoLock = 0
        End Try
    End Sub

    <Fact>
    Public Sub NowSQL_PrintsTheKeyedSlipWhateverItsPrintState()
        ' The key names slip 1004, whose DENPR is already 2; fncMakeNowSQL builds its query from
        ' this key.
        With gobjSITZ.mudtKey
            .intS_DATE = 20261201
            .intTENPO = 1
            .intKUBN = 3
            .intSIIRE = 20
            .intDDATE = 20261202
            .intDENP = 1004
            .intSEQ = 4
        End With
        Using dlgShown As New Dialogs(DialogResult.Yes)
            Assert.True(fncPrint(New cntFkeyPanel.cntFkeyPanel, fncMakeNowSQL()))
        End Using
        ' fncPrint leaves its rows in the global gdtbPrint, which is read after the dialogs are
        ' gone.
        Assert.Equal(1, gdtbPrint.Rows.Count)
        Assert.Equal({1004D, "川村物産"}, {gdtbPrint.Rows(0)("DENP"), gdtbPrint.Rows(0)("SIIRE_NM")})
    End Sub

    <Fact>
    Public Sub CheckBara_TellsTheFirstProblemOfASet()
        Assert.Equal("", fncCheck_Bara(1, 4900000000900))
        Assert.Equal("商品マスターに該当バラ商品の登録がありません。", fncCheck_Bara(1, 4900000000901))
        Assert.Equal("セットマスターにバラ商品の登録がありません。", fncCheck_Bara(1, 4900000000001))
        Try
            gobjSYOHN.mintSyohnTenpoLock = 1
            ' The same set code that passes at lock 0 fails once mintSyohnTenpoLock is 1.
            Assert.Equal("商品マスターに該当バラ商品の登録がありません。", fncCheck_Bara(1, 4900000000900))
        Finally
            gobjSYOHN.mintSyohnTenpoLock = 0
        End Try
    End Sub

    <Fact>
    Public Sub AddBara_SplitsASetLineIntoItsSingleItems()
        Dim udtM As New Data_M With {.intLine = 5, .lngJAN = 4900000000900, .decNKOSU = 3, .intTAXKUBN = 0}
        Dim lstBara As New List(Of Data_M)
        ' Each call appends the set's two single items, so after the second call the list has four
        ' entries.
        Assert.Equal(2, fncAdd仕入バラ(udtM, lstBara, 1))
        udtM.intTAXKUBN = 1
        fncAdd仕入バラ(udtM, lstBara, 1)
        Assert.Equal({4900000000001, 4900000000002, 4900000000001, 4900000000002}, lstBara.Select(Function(m) m.lngJAN))
        Assert.Equal({1, 2, 5, 1}, {lstBara(0).intBGYO, lstBara(1).intBGYO, lstBara(1).intLine, lstBara(1).intTAXKUBN})
        ' Quantities are per-set counts times 3: 6 of the first item and 3 of the second.
        Assert.Equal({6D, 3D}, {lstBara(0).decNKOSU, lstBara(1).decNKOSU})
        ' Totals are quantity times unit price: 6 × 100 = 600 and 6 × 150 = 900.
        Assert.Equal({100D, 150D, 600D, 900D}, {lstBara(0).decDKINN, lstBara(0).decUKINN, lstBara(0).decDKEIN, lstBara(0).decUKEIN})
        ' Under tax kind 1 the unit prices are 110 and 165, so the totals are 6 × 110 = 660 and 6
        ' × 165 = 990.
        Assert.Equal({110D, 165D, 660D, 990D}, {lstBara(2).decDKINN, lstBara(2).decUKINN, lstBara(2).decDKEIN, lstBara(2).decUKEIN})
        lstBara.Clear()
        udtM.lngJAN = 4900000000901
        ' For 4900000000901 the call still returns 2 but appends only one entry.
        Assert.Equal(2, fncAdd仕入バラ(udtM, lstBara, 1))
        Assert.Single(lstBara)
    End Sub

    <Fact>
    Public Sub ClearT_EmptiesASlipsTotals()
        Dim udtT As New Data_T With {.intGYO = 3, .decTKOSU = 5, .decTDKEIN = 700, .decTUKEIN = 1050, .strMEMO = "至急", .intDENPR = 2}
        ' Afterwards every total equals the default of a new Data_T, except strMEMO, which becomes
        ' a single space.
        subClearT(udtT)
        Assert.Equal(New Data_T With {.strMEMO = " "}, udtT)
    End Sub

    <Fact>
    Public Sub Names_SizeAndColourComeFromTheMastersUnlessTheOptionsKeepTheSlips()
        Assert.Equal({"Ｍ", ""}, {fncGetSIZE_NM(6, 2), fncGetSIZE_NM(6, 9)})
        Try
            ' Both option values are tried; Finally sets both back to False.
            For Each blnKeep As Boolean In {False, True}
                gblnColorNameType = blnKeep
                gblnSizeNameType = blnKeep
                ' Answering No makes fncPrint return False, yet gdtbPrint is still filled for the
                ' assert.
                Using dlgShown As New Dialogs(DialogResult.No)
                    Assert.False(fncPrint(New cntFkeyPanel.cntFkeyPanel, fncMakePrintSQL(1)))
                End Using
                Assert.Equal(If(blnKeep, {" ", " "}, {"青", "Ｍ"}), {gdtbPrint.Rows(0)("COLOR_NM"), gdtbPrint.Rows(0)("SIZE_NM")})
            Next
        Finally
            gblnColorNameType = False
            gblnSizeNameType = False
        End Try
    End Sub

    ''' <summary>The sections of each page of rptSITZ run on store 1's unprinted slips.</summary>
    Private Shared Function fncReportPages(ByVal strSection As String) As List(Of List(Of Dictionary(Of String, String)))
        Dim rptRepo As New rptSITZ With {.DataSource = fncPrintTable(fncMakePrintSQL(1))}
        rptRepo.Run()
        ' Keeps, for each page, only the sections whose name matches strSection.
        Return rptRepo.Document.Pages.Select(Function(p) p.Where(Function(s) s("") = strSection).ToList).ToList
    End Function

    <Fact>
    Public Sub Report_SlipsOpenPagesOf12RowsNumberedWithinTheSlip()
        Dim lstDetails = fncReportPages("Detail")
        ' Slip 1001's 13 lines split 12 + 1, and slip 1002 adds 2; 12 + 1 + 2 matches the 15 rows
        ' of the print query.
        Assert.Equal({12, 1, 2}, lstDetails.Select(Function(p) p.Count))
        Assert.Equal(Enumerable.Range(1, 12).Select(Function(i) i.ToString), lstDetails(0).Select(Function(s) s("txtLINE")))
        ' Line numbers continue to 13 on 1001's second page and restart at 1 for 1002.
        Assert.Equal({"13", "1", "2"}, lstDetails(1).Concat(lstDetails(2)).Select(Function(s) s("txtLINE")))
        Assert.Equal({"至急", "", "", "返品あり", ""},
                     lstDetails(0).Take(2).Concat(lstDetails(1)).Concat(lstDetails(2)).Select(Function(s) s("txtBIKO")))
        Dim lstHeaders = fncReportPages("GroupHeader5").Select(Function(p) p.Single).ToList
        Assert.Equal({"1001", "1001", "1002"}, lstHeaders.Select(Function(s) s("txtDENP")))
        ' Only 1001, which spans two pages, shows page numbers 1 and 2; 1002's header has none.
        Assert.Equal({"1", "2", "none"}, lstHeaders.Select(Function(s) If(s.ContainsKey("txtPageNum"), s("txtPageNum"), "none")))
        Assert.StartsWith("印字日時 : ", fncReportPages("PageHeader")(0).Single()("lblDATE"))
    End Sub

    <Fact>
    Public Sub Report_QuantitiesTakeTwoDecimalsUnderOption34()
        Try
            For Each blnDecimals As Boolean In {False, True}
                gbln数量少数桁 = blnDecimals
                ' Page index 1 holds 1001's footer: a total quantity of 130 and an amount of
                ' 13,000.
                Dim dicFooter = fncReportPages("GroupFooter5")(1).Single
                Assert.Equal(If(blnDecimals, {"130.00", "13,000"}, {"130", "13,000"}), {dicFooter("txtTKOSU"), dicFooter("txtTDKEI")})
                ' The lone detail on page index 1 is 1001's 13th line, with quantity 10.
                Assert.Equal(If(blnDecimals, "10.00", "10"), fncReportPages("Detail")(1).Single()("txtKOSU"))
            Next
        Finally
            gbln数量少数桁 = False
        End Try
    End Sub

End Class
