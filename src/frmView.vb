''' <summary>The print preview: the report's pages; 印刷 closes it with Yes, 戻る with No.</summary>
Public Class frmView
    Inherits Form

    Friend ReadOnly Viewer1 As New DataDynamics.ActiveReports.Viewer.Viewer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "印刷プレビュー"
        ClientSize = New Size(1000, 600)
        Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36}
        pnlButtons.Controls.Add(New Button With {.Text = "印刷", .DialogResult = DialogResult.Yes})
        pnlButtons.Controls.Add(New Button With {.Text = "戻る", .DialogResult = DialogResult.No})
        Controls.Add(Viewer1)
        Controls.Add(pnlButtons)
    End Sub

End Class
