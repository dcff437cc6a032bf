''' <summary>
''' Lays out a grouped report that nests groups on the TENPO, SIIRE_NM, DDATE and DENP fields and
''' starts every DENP group on a new page. DataInitialize sets up the groups, the page counters, the
''' print timestamp and the quantity format. Detail_Format numbers the rows and forces a page break
''' after every twelfth row. GroupHeader5_AfterPrint resets the row counters on the group's first
''' page. GroupHeader5_BeforePrint hides the page number when the group fits on one page.
''' </summary>
Public Class rptSITZ

    ''' <summary>
    ''' Counts rows printed on the current page; Detail_Format sets it back to 0 each time it forces
    ''' a page break.
    ''' </summary>
    Private mintLineCnt As Integer = 0              '行数カウンタ
    ''' <summary>
    ''' Running row number within the current DENP group, written to txtLINE; it keeps counting
    ''' across that group's page breaks.
    ''' </summary>
    Private mintLineGyo As Integer = 0              '行連番
    ''' <summary>
    ''' Handles report's DataInitialize event.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' 
    Private Sub rptSITZ_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

        'リポートグループの設定
        With Me.GroupHeader2                                'GroupHeader2 (仕入先Br)
            .DataField = "TENPO"
            .GroupKeepTogether = Global.DataDynamics.ActiveReports.GroupKeepTogether.All
            .KeepTogether = True
            .NewPage = Global.DataDynamics.ActiveReports.NewPage.None
            ' RepeatStyle.All reprints this header on every page its group spans.
            .RepeatStyle = Global.DataDynamics.ActiveReports.RepeatStyle.All
        End With

        With Me.GroupHeader3                               'GroupHeader3 (仕入先 )
            .DataField = "SIIRE_NM"
            .GroupKeepTogether = Global.DataDynamics.ActiveReports.GroupKeepTogether.All
            .KeepTogether = True
            .NewPage = Global.DataDynamics.ActiveReports.NewPage.None
            .RepeatStyle = Global.DataDynamics.ActiveReports.RepeatStyle.All
        End With

        With Me.GroupHeader4                             'GroupHeader4
            .DataField = "DDATE"
            .GroupKeepTogether = Global.DataDynamics.ActiveReports.GroupKeepTogether.All
            .KeepTogether = True
            .NewPage = Global.DataDynamics.ActiveReports.NewPage.None
            .RepeatStyle = Global.DataDynamics.ActiveReports.RepeatStyle.OnPageIncludeNoDetail
        End With

        With Me.GroupHeader5                            'GroupHeader5
            .DataField = "DENP"
            .GroupKeepTogether = Global.DataDynamics.ActiveReports.GroupKeepTogether.All
            .KeepTogether = False
            ' NewPage.Before starts each DENP group on a fresh page, so the group-scoped page
            ' count below begins at 1 for every group.
            .NewPage = Global.DataDynamics.ActiveReports.NewPage.Before
            .RepeatStyle = Global.DataDynamics.ActiveReports.RepeatStyle.OnPageIncludeNoDetail
        End With

        ' Running PageCount scoped to GroupHeader5 gives the page number within the current DENP
        ' group; GroupHeader5_AfterPrint relies on it to detect the group's first page.
        With Me.txtPageNum
            .SummaryGroup = "GroupHeader5"
            .SummaryRunning = Global.DataDynamics.ActiveReports.SummaryRunning.Group
            .SummaryType = Global.DataDynamics.ActiveReports.SummaryType.PageCount
        End With

        ' With no running scope, this holds the DENP group's total page count, which
        ' GroupHeader5_BeforePrint compares against 2.
        With Me.txtPageTotal
            .SummaryGroup = "GroupHeader5"
            .SummaryRunning = Global.DataDynamics.ActiveReports.SummaryRunning.None
            .SummaryType = Global.DataDynamics.ActiveReports.SummaryType.PageCount
        End With


        '印字日付表示
        Me.lblDATE.Text = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        '数量小数点以下有の場合
        If gbln数量少数桁 = True Then
            ' Quantity fields show two decimals only when gbln数量少数桁 is set; otherwise the designed
            ' format stays.
            Me.txtKOSU.OutputFormat = "###,##0.00"
            Me.txtTKOSU.OutputFormat = "###,##0.00"
        End If

        Me.txtBIKO.Text = ""

    End Sub

    Private Sub GroupHeader1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader1.Format

    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

        mintLineCnt = mintLineCnt + 1
        mintLineGyo = mintLineGyo + 1
        Me.txtLINE.Value = mintLineGyo

        ' Rows 1 to 11 continue on the page, and row 12 sets a break after itself and resets the
        ' count, so row 13 opens the next page as count 1.
        If mintLineCnt < 12 Then
            Me.Detail.NewPage = Global.DataDynamics.ActiveReports.NewPage.None
        Else
            Me.Detail.NewPage = Global.DataDynamics.ActiveReports.NewPage.After
            mintLineCnt = 0
        End If
        ' The memo text appears only on the group's first row; every later row gets an empty
        ' txtBIKO.
        If mintLineGyo = 1 Then
            Me.txtBIKO.Text = Me.txtMEMO.Text
        Else
            Me.txtBIKO.Text = ""
        End If

    End Sub

    Private Sub GroupHeader5_AfterPrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader5.AfterPrint

        ' Counters reset as each voucher header prints on the voucher's first page, so row numbering
        ' restarts at 1 for every voucher and the memo lands on its first row; a header repeated on
        ' the voucher's next page keeps the running count.
        If CInt(Me.txtPageNum.Text) = 1 Then
            mintLineCnt = 0
            mintLineGyo = 0
        End If


    End Sub

    Private Sub GroupHeader5_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader5.BeforePrint
        ' A group that fits on one page hides all page indicators. Otherwise the page number and
        ' lblHifun show, while txtPageTotal stays hidden in both branches.
        If 2 > CInt(Me.txtPageTotal.Text) Then
            Me.txtPageTotal.Visible = False
            Me.txtPageNum.Visible = False
            Me.lblHifun.Visible = False
        Else
            Me.txtPageTotal.Visible = False
            Me.txtPageNum.Visible = True
            Me.lblHifun.Visible = True
        End If

    End Sub

    Private Sub GroupFooter5_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupFooter5.BeforePrint


    End Sub

    Private Sub PageHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.Format

    End Sub
End Class
