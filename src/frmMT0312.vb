''' <summary>
''' The main window: the store whose slips print, and the function keys of modMT0312 on the panel at
''' its foot (F9 prints, F1 ends).
''' </summary>
Public Class frmMT0312
    Inherits Form

    Private ReadOnly txt店舗 As New TextBox With {.Location = New Point(80, 20), .Width = 80}
    Private ReadOnly cntFP As New cntFkeyPanel.cntFkeyPanel

    ''' <summary>Starts the program: settings, database, masters, colour names, then the window.</summary>
    Public Shared Sub Main()
        If fncStart() Then Application.Run(New frmMT0312)
    End Sub

    ''' <summary>Everything before the window opens; a failure shows its message and gives False.</summary>
    Public Shared Function fncStart() As Boolean
        gobjCommDB = New clsCommDB.mclsCommDB
        If fncStartMain() = False Then Return False
        Dim strMsg As String = fncInitDB()
        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        gdtbColor = clsCommDB.pfcSelect(gobjCommDB.mcnnMate, "SELECT SUB, NM FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN",
                                        gintIni会社, 5)
        Return True
    End Function

    Public Sub New()
        Text = gstrPGMID & " " & gstr印字処理
        ClientSize = New Size(480, 110)
        Controls.Add(New Label With {.Text = "店舗", .Location = New Point(20, 23), .AutoSize = True})
        txt店舗.Text = gintIni店舗.ToString
        Controls.Add(txt店舗)
        Controls.Add(cntFP)
        subGuide()
    End Sub

    Private Sub subGuide()
        cntFP.mcntFPstrMsg = "F1:終了  F9:印刷"
        cntFP.cntsubFP_Disp(5)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData - Keys.F1 + 1
            Case F終了
                Close()
            Case F印刷
                Dim intTenpo As Integer
                If Integer.TryParse(txt店舗.Text, intTenpo) = False Then
                    MessageBox.Show("店舗を入力してください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ElseIf fncPrint(cntFP, fncMakePrintSQL(intTenpo)) AndAlso fncUpdatePrintFlg(cntFP) = False Then
                    MessageBox.Show("印刷済フラグを更新できませんでした。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                subGuide()
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
        Return True
    End Function

End Class
