''' <summary>
''' The progress window shown while the report is made.
''' </summary>
Public Class cntFP
    Inherits Form

    ' 0 = the maximum, 1 = the rows read so far.
    Public mcntFPintPbar(1) As Integer
    Friend pbrFP As New ProgressBar

    Public Sub New()
        Me.Text = "印刷中"
        Me.ClientSize = New Size(320, 50)
        pbrFP.SetBounds(10, 15, 300, 20)
        Me.Controls.Add(pbrFP)
    End Sub

    '******************************************************************
    '*　進捗表示: moves the bar to mcntFPintPbar and refreshes
    '******************************************************************
    Public Sub cntsubFP_Disp(ByVal intKbn As Integer)
        pbrFP.Maximum = mcntFPintPbar(0)
        pbrFP.Value = mcntFPintPbar(1)
        Me.Refresh()
    End Sub
End Class
