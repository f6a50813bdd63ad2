''' <summary>
''' Progress display: set mcntFPintPbar(0) to the last index and mcntFPintPbar(1) to the current
''' one, then cntsubFP_Disp shows them on the bar with the mode's message.
''' </summary>
Public Class cntFP
    Inherits UserControl

    Public mcntFPintPbar(1) As Integer
    Private lblFP As New Label With {.Dock = DockStyle.Top}
    Private pbrFP As New ProgressBar With {.Dock = DockStyle.Bottom}

    Public Sub New()
        Controls.Add(lblFP)
        Controls.Add(pbrFP)
    End Sub

    Public Sub cntsubFP_Disp(intMode As Integer)
        pbrFP.Maximum = mcntFPintPbar(0)
        pbrFP.Value = mcntFPintPbar(1)
        Select Case intMode
            Case 6
                lblFP.Text = "印刷中です"
        End Select
    End Sub
End Class
