' Holds the program-wide settings, shared data objects and helper routines for a slip program
' built on the SITZ tables. The caller must assign gobjCommDB and then call fncStartMain, which
' starts the common layer and copies its XML settings into the Ini fields. fncInitDB then opens
' the database, hands one connection and gobjCommDB to every helper object, and loads
' system-master and name-file options into the module flags that the later routines read.
' fncAdd仕入バラ expands a set item into its component lines. fncMakePrintSQL and fncMakeNowSQL build
' Oracle queries over slip headers and lines, and fncPrint runs one of them into gdtbPrint,
' refreshes color and size names and shows the report for confirmation.
Option Strict Off
Option Explicit On

Imports clsCommDB
Imports clsTANTO
Imports clsTENPO
Imports clsSYOHN
Imports clsSIIRE
Imports clsBUMON
Imports clsSETMF
Imports clsTAXMF
Imports clsSYSTM
Imports clsSNAME
Imports clsSITZ.ClsSITZ

Module modMT0312

    '初期設定値
    Public gintIni会社 As Integer
    ''' <summary>
    ''' This field and the others in this block are copied one to one from gobjCommDB.Xml初期設定 by
    ''' fncStartMain. They keep their type defaults (0, Nothing, False) until that call succeeds.
    ''' </summary>
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintIni複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gintIni週開始曜日 As Integer
    Public gintIni合計検証 As Integer
    Public gintIni複数実行 As Integer
    Public gintIni履歴実行 As Integer
    Public gintIniMATE As Integer
    Public gintIni発仕分配 As Integer
    Public gintIni伝票変更Pass As Integer
    Public gintIni伝票削除Pass As Integer
    Public gintIni下代表示 As Integer
    ''' <summary>
    ''' Set by fncStartMain to the executable's folder and handed to gobjCommDB.mstrPATH before the
    ''' common start call.
    ''' </summary>
    Public gstrAPL_PATH As String
    ''' <summary>
    ''' Both values are filled in fncInitDB from gobjCommDB.mintSYSDATE and mintSYSDATE_Time, right
    ''' after pfcGetSysdate.
    ''' </summary>
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    '商品用項目定義------------------------------------------------------------------------------------------------
    '項目定義
    Public Structure 項目
        Dim strName As String
        Dim intLevel As Integer
        Dim intInit As Integer
        Dim intIndex As Integer
        Dim intTabStop As Integer
        Dim intFocus As Integer
        Dim strNewSet As String
        Dim strMemo1 As String
        Dim strMemo2 As String
    End Structure
    ' PR用構造体
    Structure MasterInfo
        ''' <summary>
        ''' Each price comes as a plain and an S-suffixed pair. fncAdd仕入バラ chooses between the same
        ''' kind of pairs by tax kind, and the print queries choose between them by TAXKUBN.
        ''' </summary>
        Dim decNNDKIN As Decimal       '出荷値
        Dim decNNDKINS As Decimal       '出荷値
        Dim decNNUKIN As Decimal       '売値
        Dim decNNUKINS As Decimal       '売値
        Dim strJAN_NM As String        '品名
        Dim strBUMON_NM As String
    End Structure

    ''' <summary>
    ''' genmMode starts at 新規.
    ''' </summary>
    Enum 処理Mode
        新規
        変更
        削除
    End Enum

    ''' <summary>
    ''' The values run from 2 to 10, so each one falls inside the bounds of gudt項目Data, which is
    ''' sized by C_MAX_項目.
    ''' </summary>
    Enum KeyCtrl
        伝票印刷 = 2
        店舗 = 3
        仕入先 = 4
        担当者 = 5
        備考 = 6
        値引率 = 7
        処理日付 = 8
        伝票日付 = 9
        伝票番号 = 10
    End Enum
    ''' <summary>
    ''' Upper bound of gudt項目Data, which therefore has 11 elements.
    ''' </summary>
    Public Const C_MAX_項目 As Integer = 10
    Public Const C_MAX_Fkey As Integer = 24
    Public Const C_SIZE_INIT As Integer = 5
    Public Const C_本部店舗 As Integer = 99999

    ''' <summary>
    ''' Function-key numbers. Keys 2, 4, 10, 14 and 16 have no constant in this module.
    ''' </summary>
    Public Const F終了 As Integer = 1
    Public Const F中止 As Integer = 3
    Public Const Fフリー As Integer = 5
    Public Const F新規 As Integer = 6
    Public Const F変更 As Integer = 7
    Public Const F削除 As Integer = 8
    Public Const F印刷 As Integer = 9

    Public Const F検索 As Integer = 11
    Public Const F実行 As Integer = 12
    Public Const F担当 As Integer = 13
    Public Const F印刷ｸﾘｱ As Integer = 15

    Public Const F設定 As Integer = 17

    Public gstrName As String = "WELVOLOR_MATE"
    Public gstrVER As String = ""
    ''' <summary>
    ''' fncStartMain passes this to gobjCommDB.mstrPGMID, and fncUpdatePrintFlg passes it to
    ''' gobjSITZ.mstrPGMID.
    ''' </summary>
    Public gstrPGMID As String = "MT0312"

    Public gudtMeisai() As Data_M
    '初期値の内容を取得する項目定義（プログラム用）
    Public gudtIniValue() As MasterInfo
    '
    Public gudtGoukei As Data_T
    'COMMON CLASS

    Public gobjCommDB As mclsCommDB = Nothing    '/ PRM /
    ''' <summary>
    ''' These helper objects are created when the module loads but hold no connection. fncInitDB
    ''' must run before any of them queries, because it gives each one gobjCommDB.mcnnMate and
    ''' gobjCommDB.
    ''' </summary>
    Public gobjTanto As mclsTANTO = New mclsTANTO
    Public gobjTenpo As mclsTENPO = New mclsTENPO
    Public gobjSYOHN As mclsSYOHN = New mclsSYOHN
    Public gobjSiire As mclsSIIRE = New mclsSIIRE
    Public gobjBumon As mclsBUMON = New mclsBUMON
    Public gobjSETMF As mclsSETMF = New mclsSETMF
    Public gobjTaxmf As mclsTAXMF = New mclsTAXMF
    Public gobjSystem As mclsSYSTM = New mclsSYSTM
    Public gobjSName As mclsSNAME = New mclsSNAME
    Public gobjSITZ As clsSITZ.ClsSITZ = New clsSITZ.ClsSITZ
    Public gFrmMs_Get As frmMASTER_GET.mfrmMASTER_GET = New frmMASTER_GET.mfrmMASTER_GET
    Public gobjPassWord As cls共通.mFrmPassWord = New cls共通.mFrmPassWord
    Public gobj共通TAX As cls共通.mclsTAX = New cls共通.mclsTAX
    Public gobj共通JAN As cls共通.mClsＪＡＮ管理 = New cls共通.mClsＪＡＮ管理
    Public gobj共通4Out5in As cls共通.mcls4Out5in = New cls共通.mcls4Out5in
    Public mobjDENP_Get As frmDENP_GET.mFrmDENP_GET = New frmDENP_GET.mFrmDENP_GET
    Public gintTAXKUBN As Integer   '0:内 1:外
    Public gintTAXCOMP As Integer   '0:周期 1:四半期
    Public gintReadMax As Integer   '読込最大数
    Public gint端数処理 As Integer  '0:四捨五入 1:切り捨て
    Public gint発注区分 As Integer  '0:発注　1:その他
    Public gint発注方法 As Integer  '0:センターのみ 1:店間のみ 2:その両方
    Public gblnColorNameType As Boolean '買い場パターン(true:商品マスター color  false:色マスター color)
    Public gblnSizeNameType As Boolean  '買い場パターン(true:商品マスター size   false:サイズマスター size)

    Public gstrIniプリンター As String = ""
    ''' <summary>
    ''' fncPrint creates this table on first use with COLOR_NM and SIZE_NM columns and reuses the
    ''' same table for every later print.
    ''' </summary>
    Public gdtbPrint As DataTable = Nothing              'コントロールにデータ設定
    ''' <summary>
    ''' subSetColorSizeNM looks up COLONO in the first column of this table and takes the name from
    ''' the second column. The table must therefore be filled before printing whenever
    ''' gblnColorNameType is False.
    ''' </summary>
    Public gdtbColor As DataTable = Nothing              '色名称（その他名称 MAIN 5 の SUB, NM）

    'ファンクションキーの色設定
    Public gcolFフリー As Color = Color.Black ' && H0&           '  F1
    Public gcolF新規 As Color = Color.FromArgb(40, 255, 40) '&H28ff28  'F6
    Public gcolF変更 As Color = Color.FromArgb(255, 130, 0) '&HFF8200       'F7
    Public gcolF削除 As Color = Color.FromArgb(255, 0, 130) '&H8200FF         'F8
    Public gcolF印字 As Color = Color.FromArgb(0, 130, 255) 'F9

    ' 背景色設定
    Public gcolBフリー As Color = Color.FromArgb(235, 235, 235) '&HEBEBEB
    Public gcolB新規 As Color = Color.FromArgb(190, 255, 190) '&HBEFFBE  'F6
    Public gcolB変更 As Color = Color.FromArgb(255, 255, 190) '&HFFFFBE      'F7/F2
    Public gcolB削除 As Color = Color.FromArgb(255, 190, 255) 'F8/F3
    Public gcolB印字 As Color = Color.FromArgb(190, 255, 255) '&HBEFFFF  'F9/F4

    Public gstrフリー処理 As String = ""                    'F1
    Public gstr新規処理 As String = "[ 新規処理 ]"         'F2
    Public gstr変更処理 As String = "[ 変更処理 ]"         'F3
    Public gstr削除処理 As String = "[ 削除処理 ]"          'F4
    Public gstr印字処理 As String = "[ 印字処理 ]"

    ''' <summary>
    ''' Elements 0 to C_MAX_項目, one for each item.
    ''' </summary>
    Public gudt項目Data(C_MAX_項目) As 項目
    Public genmMode As 処理Mode = modMT0312.処理Mode.新規
    Public gblnFlgGuidMsg残す As Boolean = False  'F2,F3,F4ガイドの判断
    ''' <summary>
    ''' fncInitDB replaces this value with the system master's SIDENGYO only when that is positive.
    ''' A stored 0 keeps 100, and a stored 50 gives 50.
    ''' </summary>
    Public gintMAX仕入伝票行 As Integer = 100    '1伝票仕入行数最大

    ''' <summary>
    ''' fncInitDB sets this flag and the flags below from name-file records with MAIN 999. Each flag
    ''' is first set to the default shown, so a missing record leaves that default in place.
    ''' </summary>
    Public gblnUse As Boolean = True  '使用フラグ (システム設定、その他名称ファイル（999−２３））
    Public gblnDiffSiire As Boolean = True '異仕入不可フラグ 
    Public gblnInAllTenpo As Boolean = False '全店表示フラグ
    Public gbln数量少数桁 As Boolean = False '数量小数桁フラグ
    Public gintSyohnTenpoLock As Integer = 0 '商品マスタ店舗紐付き（0:負担 1:本部）
    Public gintS_DateMode As Integer = 0 '（0:「処理日」  1:「処理日」＋月次）
    ''' <summary>
    ''' fncInitDB fills these in declaration order from SUB 101 to 114. For example, gintDispSort_03
    ''' comes from SUB 101 and gintDispSort_04 from SUB 114, so the suffix is not the SUB number.
    ''' </summary>
    Public gintDispSort_03 As Integer = 0
    Public gintDispSort_07 As Integer = 0
    Public gintDispSort_06 As Integer = 0
    Public gintDispSort_05 As Integer = 0
    Public gintDispSort_08 As Integer = 0
    Public gintDispSort_09 As Integer = 0
    Public gintDispSort_14 As Integer = 0
    Public gintDispSort_22 As Integer = 0
    Public gintDispSort_23 As Integer = 0
    Public gintDispSort_1308 As Integer = 0
    Public gintDispSort_1306 As Integer = 0
    Public gintDispSort_1303 As Integer = 0
    Public gintDispSort_10 As Integer = 0
    Public gintDispSort_04 As Integer = 0

    '###########################################################################################
    '#   機能          : 開始時の１度通る処理を行う
    '#   戻り値        : True  = 正常終了
    '#                 : False = 異常終了
    '#   備考          :
    '###########################################################################################
    Public Function fncStartMain() As Boolean

        Dim strMsg As String = ""

        ' Application.StartupPath is the folder holding the executable.
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath

        ' gobjCommDB is dereferenced here with no Nothing check, so the caller must have assigned
        ' it first.
        gobjCommDB.mstrPATH = gstrAPL_PATH
        gobjCommDB.mstrPGMID = gstrPGMID

        '//開始処理呼び出し
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            'pfc共通開始時のEXIT
            strMsg = "プログラム開始できませんでした。強制終了いたします。"
            ' On failure, none of the settings below are copied, and the Ini fields keep their
            ' defaults.
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        '頻繁に使用する変数に初期値をセット
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        ' The copy happens only after pfc共通開始 succeeds, because Xml初期設定 is read from gobjCommDB.
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintIni複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni合計検証 = gobjCommDB.Xml初期設定.Xml合計検証
        gintIni複数実行 = gobjCommDB.Xml初期設定.Xml複数実行
        gintIni履歴実行 = gobjCommDB.Xml初期設定.Xml履歴実行
        gintIniMATE = gobjCommDB.Xml初期設定.XmlMATE
        gintIni発仕分配 = gobjCommDB.Xml初期設定.Xml発仕分配
        gintIni伝票変更Pass = gobjCommDB.Xml初期設定.Xml伝票変更Pass
        gintIni伝票削除Pass = gobjCommDB.Xml初期設定.Xml伝票削除Pass
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示

        Return True

    End Function

    '###########################################################################################
    '#   機能          : データベース初期化処理を行う
    '#   戻り値        : 空文字　＝ 正常終了
    '#               　前記外　＝ 異常終了・メッセージ
    '#   備考          :
    '###########################################################################################
    Public Function fncInitDB() As String

        'データベースの OPEN
        If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then
            ' An already open connection is reused as it is. Only a closed one is opened, and a
            ' failed open returns the message text instead of an empty string.
            If gobjCommDB.pfcDBOpen = False Then
                Return "データベースに接続できませんでした。強制終了いたします。"
            End If
        End If

        '//ADOｺﾈｸﾄｵﾌﾞｼﾞｪｸﾄをｾｯﾄ(SNAME.ｸﾗｽ)
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        ' Every helper gets a reference to the same connection object, so they all run on one
        ' session.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjSYOHN.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjSETMF.mcnnMate = gobjCommDB.mcnnMate
        gobjTaxmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystem.mcnnMate = gobjCommDB.mcnnMate
        gobjSName.mcnnMate = gobjCommDB.mcnnMate
        gobjSITZ.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        mobjDENP_Get.mcnnMate = gobjCommDB.mcnnMate

        'インスタンス間の情報伝達項目に値を設定
        gobjTanto.mobjcommDB = gobjCommDB
        ' The helpers also get gobjCommDB itself. gFrmMs_Get and mobjDENP_Get receive it through
        ' differently named members.
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjSYOHN.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjSETMF.mobjcommDB = gobjCommDB
        gobjTaxmf.mobjcommDB = gobjCommDB
        gobjSystem.mobjcommDB = gobjCommDB
        gobjSName.mobjcommDB = gobjCommDB
        gobjSITZ.mobjcommDB = gobjCommDB
        gFrmMs_Get.mobjCmn = gobjCommDB
        mobjDENP_Get.gobjCommDB = gobjCommDB

        '開始時刻格納
        gobjCommDB.pfcGetSysdate()
        ' The start date and time are taken from gobjCommDB immediately after pfcGetSysdate, so
        ' they reflect that call.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        'テーブル存在チェック
        If Check_SITZN() = False Then
            ' The table check runs after the connection is shared, because Check_SITZN uses
            ' gobjCommDB.mcnnMate. Any non-empty return from this function is treated as fatal, as
            ' the header states.
            Return "テーブル SITZN が見つかりません。強制終了いたします。"
        End If

        With gobjSystem
            ' The buffer is cleared before only the company key is set, so the lookup uses no key
            ' left over from an earlier call.
            .subシステム_Clear_All()
            .mudtSYSTM(0).mintKAISYA = gintIni会社

            If .fncシステム_get = True Then
                ' Only when the lookup succeeds are the rounding mode and line limit taken from
                ' record 0. A failed lookup ends initialization with a message.
                gint端数処理 = .mudtSYSTM(0).mintHASU
                If .mudtSYSTM(0).mintSIDENGYO > 0 Then
                    gintMAX仕入伝票行 = .mudtSYSTM(0).mintSIDENGYO
                End If

            Else
                Return "システムマスター情報の取得に失敗しました。強制終了します。"
            End If

        End With

        'Common値 取得 
        With gobjSName
            ' Company and MAIN are set again before every lookup in this block, and only SUB
            ' changes the record read.
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 23
            gblnUse = True
            If .fncその他名_get = True Then
                If 0 < (.mudtSNAME(0).mdecVALUE1) Then
                    ' Any positive VALUE1 turns the flag off. For example, a stored 1 for SUB 23
                    ' gives gblnUse = False, while 0 or a missing record keeps True.
                    gblnUse = False
                End If
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 24
            gblnDiffSiire = True
            If .fncその他名_get = True Then
                If 0 < (.mudtSNAME(0).mdecVALUE1) Then
                    gblnDiffSiire = False
                End If
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 27
            gblnInAllTenpo = False
            If .fncその他名_get = True Then
                If 0 < (.mudtSNAME(0).mdecVALUE1) Then
                    gblnInAllTenpo = True
                End If
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 34
            gbln数量少数桁 = False
            If .fncその他名_get = True Then
                If 0 < (.mudtSNAME(0).mdecVALUE1) Then
                    gbln数量少数桁 = True
                End If
            End If

            '商品マスタ店舗ロック
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
            gintSyohnTenpoLock = 0
            If .fncその他名_get = True Then
                ' Convert.ToInt32 on a Decimal rounds to the nearest integer, with ties to even. A
                ' stored 2.5 gives 2, and 3.5 gives 4.
                gintSyohnTenpoLock = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            ' The lock mode is copied into the product helper so its own lookups use the same
            ' store rule as the SQL built in this module.
            gobjSYOHN.mintSyohnTenpoLock = gintSyohnTenpoLock

            '色　　
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 49
            gblnColorNameType = False
            ' And evaluates both operands, so VALUE1 is read even when the lookup returns False.
            ' The flag still becomes True only when both conditions hold.
            If .fncその他名_get = True And 0 < (.mudtSNAME(0).mdecVALUE1) Then
                gblnColorNameType = True
            End If
            'サイズ
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 50
            gblnSizeNameType = False
            If .fncその他名_get = True And 0 < (.mudtSNAME(0).mdecVALUE1) Then
                gblnSizeNameType = True
            End If

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 68
            gintS_DateMode = 0
            If .fncその他名_get = True Then
                ' The stored value is used as is. It is not checked against the two modes listed
                ' in the field comment.
                gintS_DateMode = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If

            ' All sort settings are zeroed first, so any SUB that is not found leaves its setting
            ' at 0.
            gintDispSort_03 = 0
            gintDispSort_07 = 0
            gintDispSort_06 = 0
            gintDispSort_05 = 0
            gintDispSort_08 = 0
            gintDispSort_09 = 0
            gintDispSort_14 = 0
            gintDispSort_22 = 0
            gintDispSort_23 = 0
            gintDispSort_1308 = 0
            gintDispSort_1306 = 0
            gintDispSort_1303 = 0
            gintDispSort_10 = 0
            gintDispSort_04 = 0
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 101
            If .fncその他名_get = True Then
                gintDispSort_03 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            ' From here on only SUB changes. These lookups rely on the company and MAIN values set
            ' just above for SUB 101.
            .mudtSNAME(0).mlngSUB = 102
            If .fncその他名_get = True Then
                gintDispSort_07 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 103
            If .fncその他名_get = True Then
                gintDispSort_06 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 104
            If .fncその他名_get = True Then
                gintDispSort_05 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 105
            If .fncその他名_get = True Then
                gintDispSort_08 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 106
            If .fncその他名_get = True Then
                gintDispSort_09 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 107
            If .fncその他名_get = True Then
                gintDispSort_14 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 108
            If .fncその他名_get = True Then
                gintDispSort_22 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 109
            If .fncその他名_get = True Then
                gintDispSort_23 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 110
            If .fncその他名_get = True Then
                gintDispSort_1308 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 111
            If .fncその他名_get = True Then
                gintDispSort_1306 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 112
            If .fncその他名_get = True Then
                gintDispSort_1303 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 113
            If .fncその他名_get = True Then
                gintDispSort_10 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
            .mudtSNAME(0).mlngSUB = 114
            If .fncその他名_get = True Then
                gintDispSort_04 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With


        With gFrmMs_Get
            ' The dots are removed and the remaining digits are read as one integer. Parts 1, 2,
            ' 3, 4 give 1234, which is below 2000, so the sort settings are not passed. Parts 2,
            ' 0, 0, 0 give 2000, which passes.
            If CInt(Replace(.ProductVersion, ".", "")) >= 2000 Then
                .intDispSort_03 = gintDispSort_03
                .intDispSort_07 = gintDispSort_07
                .intDispSort_06 = gintDispSort_06
                .intDispSort_05 = gintDispSort_05
                .intDispSort_08 = gintDispSort_08
                .intDispSort_09 = gintDispSort_09
                .intDispSort_14 = gintDispSort_14
                .intDispSort_22 = gintDispSort_22
                .intDispSort_23 = gintDispSort_23
                .intDispSort_1308 = gintDispSort_1308
                .intDispSort_1306 = gintDispSort_1306
                .intDispSort_1303 = gintDispSort_1303
                .intDispSort_10 = gintDispSort_10
                .intDispSort_04 = gintDispSort_04
            End If
        End With

        Return ""

    End Function


    '###########################################################################################
    '#   機能          : 伝票の初期化処理
    '#   備考          :
    '###########################################################################################
    Public Sub subClearT(ByRef udtT As Data_T)

        ' udtT is passed ByRef, so the caller's header totals are reset in place.
        udtT.intGYO = 0
        udtT.lngTANTO = 0
        udtT.decTKOSU = 0
        udtT.decTDKEI = 0
        udtT.decTDKEIS = 0
        udtT.decTDKEIN = 0
        udtT.decTUKEI = 0
        udtT.decTUKEIS = 0
        udtT.decTUKEIN = 0
        udtT.decSZEI_TAISYO_D = 0
        udtT.decSZEI_TAISYO_U = 0
        udtT.decUZEI_TAISYO_D = 0
        udtT.decUZEI_TAISYO_U = 0
        udtT.decHZEI_TAISYO_D = 0
        udtT.decHZEI_TAISYO_U = 0
        udtT.decNEBIKI = 0
        udtT.decSORYO = 0
        udtT.decTAXKIN = 0
        udtT.intITAK = 0
        udtT.decSKEI = 0 ' データ対象外（一連の前半）
        udtT.lngTEGATA = 0
        udtT.intTEDATE = 0
        udtT.decTESURYO = 0
        udtT.lngZAN = 0
        ' The memo is reset to a single space, not to an empty string.
        udtT.strMEMO = " "
        udtT.intDENPR = 0

    End Sub

    ''' <summary>
    ''' Expands the set item udtM into one line per component found in the set master for intTenpo,
    ''' and appends those lines to lstBara. The return value is the set-master count, not the number
    ''' of lines added: components missing from the product master are skipped but still counted.
    ''' </summary>
    Public Function fncAdd仕入バラ(ByVal udtM As Data_M, ByRef lstBara As List(Of Data_M), ByVal intTenpo As Integer) As Integer

        Dim intCnt As Integer
        Dim i As Integer
        Dim blnZaiko As Boolean
        Dim Mast_Data As New Data_M

        i = 0
        intCnt = 0

        With gobjSETMF
            .mintKaisya = gintIni会社
            .mintTenpo = intTenpo
            .mlngCd = udtM.lngJAN
        End With
        ' fncGetAll returns how many set records were loaded into mudtSETMF.
        intCnt = gobjSETMF.fncGetAll

        ' Zero or a negative count is returned unchanged and nothing is added.
        If intCnt <= 0 Then
            Return intCnt
        End If
        ' The set records are read from index 1 up to the count.
        For i = 1 To (intCnt)

            ' The product buffer is cleared for each component so that a failed lookup leaves no
            ' values from the previous component.
            gobjSYOHN.sub商品_Clear_All()
            With gobjSYOHN
                .mudtSYOHN(0).mintKAISYA = gintIni会社
                .mudtSYOHN(0).mintTENPO = intTenpo
                .mudtSYOHN(0).mlngCD = gobjSETMF.mudtSETMF(i).mlngJAN
            End With

            blnZaiko = gobjSYOHN.fnc商品_get

            If blnZaiko = True Then
                ' JAN単位データを移送
                Mast_Data.intLine = udtM.intLine        ' 行№
                Mast_Data.intMKUBN = gobjSYOHN.mudtSYOHN(0).mintSETKUB
                Mast_Data.intBGYO = gobjSETMF.mudtSETMF(i).mintGYO
                Mast_Data.intMAKER = gobjSYOHN.mudtSYOHN(0).mintMAKER
                Mast_Data.intBUMON = gobjSYOHN.mudtSYOHN(0).mintBUMON
                Mast_Data.lngJAN = gobjSETMF.mudtSETMF(i).mlngJAN
                Mast_Data.intTOKUBAI = 0                                    ' 特売番号
                Mast_Data.intHAHOU = udtM.intHAHOU
                Mast_Data.intITAK = gobjSYOHN.mudtSYOHN(0).mintITAK
                Mast_Data.intTAXKUBN = gobjSYOHN.mudtSYOHN(0).mintSIRTAX
                ' For example, a set quantity of 3 on a parent line of 2 gives 6. With a set price
                ' of 100, DKEI is then 600.
                Mast_Data.decNKOSU = gobjSETMF.mudtSETMF(i).mdecKOSU * udtM.decNKOSU ' 数量     ( ｾｯﾄ数量 ＊ バラ数量 )
                Mast_Data.decDKIN = gobjSETMF.mudtSETMF(i).mdecDKIN                 ' 出荷値     ( ｾｯﾄから )
                Mast_Data.decDKINS = gobjSETMF.mudtSETMF(i).mdecDKINS               ' 出荷値     ( ｾｯﾄから )
                Mast_Data.decUKIN = gobjSETMF.mudtSETMF(i).mdecUKIN                 ' 売値       ( ｾｯﾄから )
                Mast_Data.decUKINS = gobjSETMF.mudtSETMF(i).mdecUKINS               ' 売値       ( ｾｯﾄから )
                Mast_Data.decDKEI = Mast_Data.decNKOSU * Mast_Data.decDKIN          ' 出荷金額   ( 数量 * ベタ金額 )
                Mast_Data.decDKEIS = Mast_Data.decNKOSU * Mast_Data.decDKINS        ' 出荷金額   ( 数量 * ベタ金額 )
                Mast_Data.decUKEI = Mast_Data.decNKOSU * Mast_Data.decUKIN          ' 売金額     ( 数量 * ベタ金額 )
                Mast_Data.decUKEIS = Mast_Data.decNKOSU * Mast_Data.decUKINS        ' 売金額     ( 数量 * ベタ金額 )
                Mast_Data.intZKOSIN = 0
                '条件判断（0:内税　1:外税)
                Select Case udtM.intTAXKUBN
                    Case 0      ' 内税( 税抜き）
                        Mast_Data.decDKINN = Mast_Data.decDKIN          ' 出荷 値
                        Mast_Data.decUKINN = Mast_Data.decUKIN          ' 売上 値
                        Mast_Data.decDKEIN = Mast_Data.decDKEI          ' 出荷 金額
                        Mast_Data.decUKEIN = Mast_Data.decUKEI          ' 売上 金額
                    Case 1      ' 外税
                        Mast_Data.decDKINN = Mast_Data.decDKINS         ' 出荷 値  (出荷値 + 消費税）
                        Mast_Data.decUKINN = Mast_Data.decUKINS         ' 売上 値  (売上値 + 消費税）
                        Mast_Data.decDKEIN = Mast_Data.decDKEIS         ' 出荷 金額
                        Mast_Data.decUKEIN = Mast_Data.decUKEIS         ' 売上 金額
                    Case 2      ' 総額表示
                        Mast_Data.decDKINN = Mast_Data.decDKINS         ' 出荷 値  (出荷値 + 消費税）
                        Mast_Data.decUKINN = Mast_Data.decUKINS         ' 売上 値  (売上値 + 消費税）
                        Mast_Data.decDKEIN = Mast_Data.decDKEIS         ' 出荷 金額
                        Mast_Data.decUKEIN = Mast_Data.decUKEIS         ' 売上 金額
                End Select
                Mast_Data.intchkDelete = 0      ' 1:使用不可 0:使用可

                ' Each added line carries intBGYO from the set record and intchkDelete 0.
                lstBara.Add(Mast_Data)

            End If
        Next

        Return intCnt

    End Function

    ''' <summary>
    ''' Runs strSQL into gdtbPrint, replaces color and size names where the flags require it, and
    ''' shows the report in frmView. It returns True only when the dialog closes with Yes. No rows
    ''' returns False after a message, and a negative query result returns False with no message.
    ''' </summary>
    Public Function fncPrint(ByVal CntFP As cntFkeyPanel.cntFkeyPanel, ByVal strSQL As String) As Boolean

        Dim intResult As Integer = -1
        Dim strMsg As String = ""

        ' Progress element 0 is the maximum (100) and element 1 is the current value. Element 1
        ' moves through 0, 30 and 100.
        CntFP.mcntFPstrMsg = " 印刷データ収集中・・・"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        CntFP.mcntFPintPbar(0) = 100
        CntFP.mcntFPintPbar(1) = 0

        'データテーブル作成
        If gdtbPrint Is Nothing Then
            gdtbPrint = New DataTable
            gdtbPrint.Columns.Add("COLOR_NM", GetType(String))
            gdtbPrint.Columns("COLOR_NM").MaxLength = 20
            gdtbPrint.Columns("COLOR_NM").DefaultValue = ""

            gdtbPrint.Columns.Add("SIZE_NM", GetType(String))
            gdtbPrint.Columns("SIZE_NM").MaxLength = 20
            gdtbPrint.Columns("SIZE_NM").DefaultValue = "                     "
        End If

        ' FncSQL_DataTable_EXEC returns 0 when no rows come back and a negative value on failure.
        ' Both cases stop before the report is built.
        intResult = gobjSITZ.FncSQL_DataTable_EXEC(strSQL, gdtbPrint)
        If intResult = 0 Then
            strMsg = "印刷する伝票はありません。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf intResult < 0 Then
            Return False
        End If

        '色名称、サイズ名称のセットを行う
        subSetColorSizeNM(gdtbPrint)
        CntFP.mcntFPintPbar(1) = 30

        CntFP.cntsubFP_Disp(6)

        Dim rptRepo As New rptSITZ

        rptRepo.DataSource = gdtbPrint

        ' The report is printed landscape, and its document is attached to the viewer before Run
        ' so the viewer shows the generated pages.
        rptRepo.Document.Printer.Landscape = True
        frmView.Viewer1.Document = rptRepo.Document
        rptRepo.Run()
        CntFP.mcntFPintPbar(1) = 100
        CntFP.cntsubFP_Disp(6)

        ' The DialogResult set by frmView decides the return value. Any result other than Yes,
        ' including closing the window, returns False.
        Dim dlgResult As DialogResult = frmView.ShowDialog()
        If dlgResult = System.Windows.Forms.DialogResult.Yes Then
            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' Builds the query for slips entered on this terminal for intTenpo that are still waiting to
    ''' print. It picks headers with DENPR 1, KUBN 3 and DELDATE 0 or 99999999, and takes their base
    ''' lines (BGYO 0, NFLAG 1).
    ''' </summary>
    Public Function fncMakePrintSQL(ByVal intTenpo As Integer) As String

        Dim strSQL As String = ""

        '１：印刷
        If True Then
            strSQL = ""
            strSQL = strSQL & " SELECT "
            strSQL = strSQL & "   NVL(A.TENPO   ,0 ) AS TENPO   "
            strSQL = strSQL & "  ,NVL(C.NM   ,' '  ) AS TENPO_NM "
            strSQL = strSQL & "  ,NVL(D.NM   ,' '  ) AS SIIRE_NM "
            strSQL = strSQL & "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
            strSQL = strSQL & "  ,NVL(A.DENP    ,0 ) AS DENP   "
            strSQL = strSQL & "  ,NVL(G.MEMO  ,' ' ) AS MEMO "

            strSQL = strSQL & "  ,NVL(A.GYO     ,0 ) AS GYO    "
            strSQL = strSQL & "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
            strSQL = strSQL & "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
            strSQL = strSQL & "  ,NVL(A.JAN     ,0 ) AS JAN    "
            strSQL = strSQL & "  ,NVL(A.BUMON   ,0 ) AS BUMON  "
            strSQL = strSQL & "  ,NVL(B.NM     ,' ') AS JAN_NM "
            strSQL = strSQL & "  ,NVL(F.NM     ,' ') AS BUMON_NM "
            strSQL = strSQL & "  ,NVL(H.NKOSU   ,0 ) AS KOSU   "
            strSQL = strSQL & "  ,NVL(A.DKINN   ,0 ) AS DKINN  "
            strSQL = strSQL & "  ,NVL(A.UKINN   ,0 ) AS UKINN  "
            strSQL = strSQL & "  ,NVL(A.DKEIN   ,0 ) AS DKEIN  "
            strSQL = strSQL & "  ,NVL(A.UKEIN   ,0 ) AS UKEIN  "

            strSQL = strSQL & "  ,NVL(A.HINBAN ,' ') AS HINBAN "
            strSQL = strSQL & "  ,NVL(A.COLOR ,' ' ) AS COLOR_NM "
            strSQL = strSQL & "  ,NVL(A.SSIZE ,' ' ) AS SIZE_NM "
            strSQL = strSQL & "  ,NVL(A.COLONO  ,0 ) AS COLONO "
            strSQL = strSQL & "  ,NVL(A.SIZENO  ,0 ) AS SIZENO "
            ' DECODE takes the S-suffixed SITZN price when TAXKUBN is 1, and the plain price
            ' otherwise. TAXKUBN 1 gives NOUKINS, while 0, 2 or NULL gives NOUKIN.
            strSQL = strSQL & "  ,DECODE(NVL(A.TAXKUBN ,0), 1, NVL(H.NOUKINS, 0), NVL(H.NOUKIN, 0)) AS NOUKINN "
            strSQL = strSQL & "  ,DECODE(NVL(A.TAXKUBN ,0), 1, NVL(H.NODKINS, 0), NVL(H.NODKIN, 0)) AS NODKINN "
            strSQL = strSQL & "  ,DECODE(NVL(A.TAXKUBN ,0), 1, NVL(H.NNUKINS, 0), NVL(H.NNUKIN, 0)) AS NNUKINN "
            strSQL = strSQL & "  ,DECODE(NVL(A.TAXKUBN ,0), 1, NVL(H.NNDKINS, 0), NVL(H.NNDKIN, 0)) AS NNDKINN "

            strSQL = strSQL & "  ,NVL(G.TDKEIN   ,0 ) AS TDKEIN  "
            strSQL = strSQL & "  ,NVL(G.TUKEIN   ,0 ) AS TUKEIN  "

            strSQL = strSQL & " FROM SITZM A, SYOHN B, TENPO C, SIIRE D, TANTO E, BUMON F, SITZT G, SITZN H"

            strSQL = strSQL & " WHERE "

            ' Lines are joined to their header on all eight key columns, so only lines of a
            ' matching header are returned.
            strSQL = strSQL & "      A.KAISYA  = G.KAISYA "
            strSQL = strSQL & "  AND A.S_DATE  = G.S_DATE "
            strSQL = strSQL & "  AND A.TENPO  = G.TENPO "
            strSQL = strSQL & "  AND A.KUBN  = G.KUBN "
            strSQL = strSQL & "  AND A.SIIRE  = G.SIIRE "
            strSQL = strSQL & "  AND A.SEQ  = G.SEQ "
            strSQL = strSQL & "  AND A.DDATE  = G.DDATE "
            strSQL = strSQL & "  AND A.DENP  = G.DENP "

            strSQL = strSQL & "  AND A.BGYO = 0 "
            strSQL = strSQL & "  AND A.NFLAG = 1 "
            ' The company, store and terminal numbers are integers turned to text, so they go into
            ' the SQL without quotes.
            strSQL = strSQL & "  AND G.KAISYA = " & gintIni会社.ToString
            strSQL = strSQL & "  AND G.TENPO = " & intTenpo.ToString
            strSQL = strSQL & "  AND G.DENPR = 1 "
            strSQL = strSQL & "  AND (G.DELDATE = 0 OR G.DELDATE = 99999999)"
            strSQL = strSQL & "  AND G.KUBN = 3 "            '※注意 3:入力済み
            strSQL = strSQL & "  AND G.TNMTNO = " & gintIni端末.ToString

            ' The (+) marks make the name tables outer joins. A line whose product, store,
            ' supplier, staff or department is missing still appears, with ' ' for the name.
            strSQL = strSQL & "  AND A.KAISYA = B.KAISYA(+)"
            If gintSyohnTenpoLock = 1 Then
                '// 0は本部データ
                strSQL = strSQL & "  AND 0 = B.TENPO(+)"
            Else
                strSQL = strSQL & "  AND A.TENPO  = B.TENPO(+)"
            End If
            strSQL = strSQL & "  AND A.JAN    = B.CD(+)"


            ' The store, supplier, staff and department names are looked up by company and code.
            strSQL = strSQL & "  AND A.KAISYA = C.KAISYA(+)"
            strSQL = strSQL & "  AND A.TENPO = C.CD(+)"
            strSQL = strSQL & "  AND A.KAISYA = D.KAISYA(+)"
            strSQL = strSQL & "  AND A.SIIRE = D.CD(+)"
            strSQL = strSQL & "  AND A.KAISYA = E.KAISYA(+)"
            strSQL = strSQL & "  AND A.TANTO = E.CD(+)"
            strSQL = strSQL & "  AND A.KAISYA = F.KAISYA(+)"
            strSQL = strSQL & "  AND A.BUMON  = F.CD(+)"

            ' SITZN is outer-joined on the line key including GYO. A line with no SITZN row gets 0
            ' for KOSU and the four price columns.
            strSQL = strSQL & "  AND A.KAISYA = H.KAISYA(+)"
            strSQL = strSQL & "  AND A.S_DATE  = H.S_DATE(+) "
            strSQL = strSQL & "  AND A.TENPO  = H.TENPO(+) "
            strSQL = strSQL & "  AND A.KUBN  = H.KUBN(+) "
            strSQL = strSQL & "  AND A.SIIRE  = H.SIIRE(+) "
            strSQL = strSQL & "  AND A.SEQ  = H.SEQ(+) "
            strSQL = strSQL & "  AND A.DDATE  = H.DDATE(+) "
            strSQL = strSQL & "  AND A.DENP  = H.DENP(+) "
            strSQL = strSQL & "  AND A.GYO  = H.GYO(+) "

            ' This sort keeps each slip's lines together and in line order.
            strSQL = strSQL & " ORDER BY A.TENPO, A.SIIRE, A.DDATE, A.DENP, A.GYO "

        End If


        Return strSQL
    End Function

    ''' <summary>
    ''' Builds the same column set as the print query, without DKINN and UKINN, for the single slip
    ''' whose key the caller has put in gobjSITZ.mudtKey. That key must be set before this is
    ''' called.
    ''' </summary>
    Public Function fncMakeNowSQL() As String

        Dim strSQL As String

        strSQL = ""

        '１：現在状況
        If True Then

            strSQL = ""
            strSQL = strSQL & " SELECT "
            strSQL = strSQL & "   NVL(A.TENPO   ,0 ) AS TENPO   "
            strSQL = strSQL & "  ,NVL(C.NM   ,' '  ) AS TENPO_NM "
            strSQL = strSQL & "  ,NVL(D.NM   ,' '  ) AS SIIRE_NM "
            strSQL = strSQL & "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
            strSQL = strSQL & "  ,NVL(A.DENP    ,0 ) AS DENP   "
            strSQL = strSQL & "  ,NVL(G.MEMO  ,' ' ) AS MEMO "

            strSQL = strSQL & "  ,NVL(A.GYO     ,0 ) AS GYO    "
            strSQL = strSQL & "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
            strSQL = strSQL & "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
            strSQL = strSQL & "  ,NVL(A.JAN     ,0 ) AS JAN    "
            strSQL = strSQL & "  ,NVL(A.BUMON   ,0 ) AS BUMON  "
            strSQL = strSQL & "  ,NVL(B.NM     ,' ') AS JAN_NM "
            strSQL = strSQL & "  ,NVL(F.NM     ,' ') AS BUMON_NM "
            strSQL = strSQL & "  ,NVL(H.NKOSU   ,0 ) AS KOSU   "
            strSQL = strSQL & "  ,NVL(A.DKEIN   ,0 ) AS DKEIN  "
            strSQL = strSQL & "  ,NVL(A.UKEIN   ,0 ) AS UKEIN  "

            strSQL = strSQL & "  ,NVL(A.HINBAN ,' ') AS HINBAN "
            strSQL = strSQL & "  ,NVL(A.COLOR ,' ' ) AS COLOR_NM "
            strSQL = strSQL & "  ,NVL(A.SSIZE ,' ' ) AS SIZE_NM "
            strSQL = strSQL & "  ,NVL(A.COLONO  ,0 ) AS COLONO "
            strSQL = strSQL & "  ,NVL(A.SIZENO  ,0 ) AS SIZENO "
            strSQL = strSQL & "  ,DECODE(NVL(A.TAXKUBN ,0), 1, NVL(H.NOUKINS, 0), NVL(H.NOUKIN, 0)) AS NOUKINN "
            strSQL = strSQL & "  ,DECODE(NVL(A.TAXKUBN ,0), 1, NVL(H.NODKINS, 0), NVL(H.NODKIN, 0)) AS NODKINN "
            strSQL = strSQL & "  ,DECODE(NVL(A.TAXKUBN ,0), 1, NVL(H.NNUKINS, 0), NVL(H.NNUKIN, 0)) AS NNUKINN "
            strSQL = strSQL & "  ,DECODE(NVL(A.TAXKUBN ,0), 1, NVL(H.NNDKINS, 0), NVL(H.NNDKIN, 0)) AS NNDKINN "

            strSQL = strSQL & "  ,NVL(G.TDKEIN   ,0 ) AS TDKEIN  "
            strSQL = strSQL & "  ,NVL(G.TUKEIN   ,0 ) AS TUKEIN  "

            strSQL = strSQL & " FROM SITZM A, SYOHN B, TENPO C, SIIRE D, TANTO E, BUMON F, SITZT G, SITZN H"

            strSQL = strSQL & " WHERE "

            strSQL = strSQL & "      A.KAISYA  = G.KAISYA "
            strSQL = strSQL & "  AND A.S_DATE  = G.S_DATE "
            strSQL = strSQL & "  AND A.TENPO  = G.TENPO "
            strSQL = strSQL & "  AND A.KUBN  = G.KUBN "
            strSQL = strSQL & "  AND A.SIIRE  = G.SIIRE "
            strSQL = strSQL & "  AND A.SEQ  = G.SEQ "
            strSQL = strSQL & "  AND A.DDATE  = G.DDATE "
            strSQL = strSQL & "  AND A.DENP  = G.DENP "

            strSQL = strSQL & "  AND A.BGYO = 0 "
            strSQL = strSQL & "  AND A.NFLAG = 1 "
            strSQL = strSQL & "  AND G.KAISYA = " & gintIni会社.ToString
            strSQL = strSQL & "  AND (G.DELDATE = 0 OR G.DELDATE = 99999999)"

            With gobjSITZ
                ' Every key part is written as an unquoted integer. Unlike the print query, there
                ' is no store-list, DENPR, KUBN or terminal filter; the key alone selects the
                ' slip.
                strSQL = strSQL & "  AND G.S_DATE   = " & .mudtKey.intS_DATE.ToString
                strSQL = strSQL & "  AND G.TENPO   = " & .mudtKey.intTENPO.ToString
                strSQL = strSQL & "  AND G.KUBN   = " & .mudtKey.intKUBN.ToString
                strSQL = strSQL & "  AND G.SIIRE   = " & .mudtKey.intSIIRE.ToString
                strSQL = strSQL & "  AND G.DDATE   = " & .mudtKey.intDDATE.ToString
                strSQL = strSQL & "  AND G.DENP   = " & .mudtKey.intDENP.ToString
                strSQL = strSQL & "  AND G.SEQ   = " & .mudtKey.intSEQ.ToString
            End With

            strSQL = strSQL & "  AND A.KAISYA = B.KAISYA(+)"
            If gintSyohnTenpoLock = 1 Then
                '// 0は本部データ
                strSQL = strSQL & "  AND 0 = B.TENPO(+)"
            Else
                strSQL = strSQL & "  AND A.TENPO  = B.TENPO(+)"
            End If
            strSQL = strSQL & "  AND A.JAN    = B.CD(+)"

            strSQL = strSQL & "  AND A.KAISYA = C.KAISYA(+)"
            strSQL = strSQL & "  AND A.TENPO = C.CD(+)"
            strSQL = strSQL & "  AND A.KAISYA = D.KAISYA(+)"
            strSQL = strSQL & "  AND A.SIIRE = D.CD(+)"
            strSQL = strSQL & "  AND A.KAISYA = E.KAISYA(+)"
            strSQL = strSQL & "  AND A.TANTO = E.CD(+)"
            strSQL = strSQL & "  AND A.KAISYA = F.KAISYA(+)"
            strSQL = strSQL & "  AND A.BUMON  = F.CD(+)"

            strSQL = strSQL & "  AND A.KAISYA = H.KAISYA(+)"
            strSQL = strSQL & "  AND A.S_DATE  = H.S_DATE(+) "
            strSQL = strSQL & "  AND A.TENPO  = H.TENPO(+) "
            strSQL = strSQL & "  AND A.KUBN  = H.KUBN(+) "
            strSQL = strSQL & "  AND A.SIIRE  = H.SIIRE(+) "
            strSQL = strSQL & "  AND A.SEQ  = H.SEQ(+) "
            strSQL = strSQL & "  AND A.DDATE  = H.DDATE(+) "
            strSQL = strSQL & "  AND A.DENP  = H.DENP(+) "
            strSQL = strSQL & "  AND A.GYO  = H.GYO(+) "

            ' The sort starts with KUBN and then follows the same order as the print query.
            strSQL = strSQL & " ORDER BY A.KUBN, A.TENPO, A.SIIRE, A.DDATE, A.DENP, A.GYO "


        End If

        Return strSQL

    End Function

    ''' <summary>
    ''' Rewrites the names row by row in place. Color comes from gdtbColor by COLONO, and size comes
    ''' from the name file with main key 6 by SIZENO. This costs one database lookup per row for
    ''' sizes.
    ''' </summary>
    Private Sub subSetColorSizeNM(ByRef dtbPrint As DataTable)

        Dim drPrint As DataRow

        ' プレ伝票が無い時でPR/PCが発行されて間に新商品が登録された場合
        ' 対策としてMasterよりｶﾗｰ･ｻｲｽﾞ名称を取得し直す

        For Each drPrint In dtbPrint.Rows
            If gblnColorNameType = False Then
                ' A COLONO with no entry in gdtbColor leaves an empty name.
                drPrint("COLOR_NM") = fncGetNM_MyTable(gdtbColor, drPrint("COLONO"))
            End If
            If gblnSizeNameType = False Then
                ' SIZENO is converted to Integer implicitly, which Option Strict Off allows.
                drPrint("SIZE_NM") = fncGetSIZE_NM(6, drPrint("SIZENO"))
            End If         'gblnSizeNameType = False Then
        Next

    End Sub

    ''' <summary>
    ''' Updates the print flag for this company and terminal through gobjSITZ, and returns that
    ''' call's result unchanged.
    ''' </summary>
    Public Function fncUpdatePrintFlg(ByVal CntFP As cntFkeyPanel.cntFkeyPanel) As Boolean

        CntFP.mcntFPstrMsg = " 印刷済フラグ更新中・・・"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        '１：印刷済みフラグを立てる
        '　　；DENPR=2(印刷済)を更新
        With gobjSITZ
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
        End With

        ' The terminal number matches the TNMTNO filter in fncMakePrintSQL. The print query itself
        ' picks only slips whose DENPR is 1.
        Return gobjSITZ.FncSITZ_Update_DENPR(gintIni端末)

    End Function

    ''' <summary>
    ''' Returns an empty string when intTenpo has set records for lngJAN and every component exists
    ''' in the product master. Otherwise it returns the message for the first problem found.
    ''' </summary>
    Public Function fncCheck_Bara(ByVal intTenpo As Integer, ByVal lngJAN As Long) As String

        Dim i As Integer
        Dim Cnt As Integer

        i = 0

        With gobjSETMF
            .mintKaisya = gintIni会社
            .mintTenpo = intTenpo
            .mlngCd = lngJAN
        End With

        Cnt = gobjSETMF.fncGetAll

        If Cnt <= 0 Then
            Return "セットマスターにバラ商品の登録がありません。"
        End If

        ' The loop stops at the first missing component, so any later components are not checked.
        For i = 1 To Cnt

            With gobjSYOHN
                .mintKaisya = gintIni会社
                .mintTenpo = intTenpo
                .mlngCd = gobjSETMF.mudtSETMF(i).mlngJAN
            End With

            If gobjSYOHN.fncSyohn_Check() = False Then
                Return "商品マスターに該当バラ商品の登録がありません。"
            End If

        Next

        Return ""

    End Function

    ''' <summary>
    ''' Looks up the name-file record with main key intMainKey and sub key intSIZENO for the current
    ''' company. It returns "" when the check fails.
    ''' </summary>
    Public Function fncGetSIZE_NM(ByVal intMainKey As Integer, ByVal intSIZENO As Integer) As String

        'サイズマスタ(毎回ｽｷｬﾝしてしまっている
        '   汎用クラス

        With gobjSName
            .mintKaisya = gintIni会社
            .mintMain = intMainKey
            .mlngSub = intSIZENO
        End With

        ' On success the name is read from mstrSname_Name, which fncSname_Check has just set.
        If gobjSName.fncSname_Check = True Then
            Return gobjSName.mstrSname_Name
        End If
        Return ""

    End Function

    ''' <summary>
    ''' Returns the name (second column) of the row of dtbName whose code (first column) is objKey,
    ''' "" when there is none.
    ''' </summary>
    Public Function fncGetNM_MyTable(ByVal dtbName As DataTable, ByVal objKey As Object) As String
        For Each drName As DataRow In dtbName.Rows
            ' Both sides are Objects and are compared late-bound under Option Strict Off. Numbers
            ' of different types compare by value, so a Decimal 5 in the table matches an Integer
            ' 5 key.
            If drName(0) = objKey Then Return CStr(drName(1))
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Reports whether table SITZN can be queried over the shared connection. fncInitDB calls it
    ''' after the connection has been handed out.
    ''' </summary>
    Private Function Check_SITZN() As Boolean

        Dim cmmADO As New OracleClient.OracleCommand
        Dim rdrADO As OracleClient.OracleDataReader
        Dim strSQL As String

        ' The function name holds the result, which starts as False and becomes True only after
        ' the reader opens.
        Check_SITZN = False

        ' ROWNUM = 1 limits the query to at most one row.
        strSQL = " SELECT KAISYA FROM SITZN WHERE ROWNUM = 1 "
        Try
            With cmmADO
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With
            ' The reader is opened and closed again with no row read, so an empty SITZN table still
            ' returns True. Any exception, such as a missing table, returns False.
            rdrADO = cmmADO.ExecuteReader
            rdrADO.Close()
            Check_SITZN = True
        Catch ex As Exception
            Return False
        Finally
            ' The command is disposed whether the check succeeded or threw an exception.
            cmmADO.Dispose()
        End Try

    End Function


End Module
