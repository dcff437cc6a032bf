''' <summary>The suite's function-key panel at the foot of a window: a message and a progress bar.</summary>
Public Class cntFkeyPanel
    Inherits UserControl

    Public mcntFPstrMsg As String = ""
    ''' <summary>(0) the progress bar's maximum, (1) its value.</summary>
    Public mcntFPintPbar(1) As Integer
    Private ReadOnly lblMsg As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
    Private ReadOnly pgbBar As New ProgressBar With {.Dock = DockStyle.Right, .Width = 200}

    Public Sub New()
        Dock = DockStyle.Bottom
        Height = 30
        Controls.Add(lblMsg)
        Controls.Add(pgbBar)
    End Sub

    ''' <summary>5: shows mcntFPstrMsg; 6: shows the progress bar from mcntFPintPbar.</summary>
    Public Sub cntsubFP_Disp(ByVal intMode As Integer)
        Select Case intMode
            Case 5
                lblMsg.Text = mcntFPstrMsg
            Case 6
                pgbBar.Maximum = mcntFPintPbar(0)
                pgbBar.Value = mcntFPintPbar(1)
        End Select
    End Sub

End Class
