''' <summary>
''' The base of the services and shares screens: a list, its item count, the window's opacity and
''' a top-most switch.
''' </summary>
Public Class frmCurrentBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmCurrentBase_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        Me.Opacity = 0.7
    End Sub

    Private Sub frmCurrentBase_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Me.Opacity = NumericUpDown1.Value / 100
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' The range of 25 to 100 gives an opacity of 0.25 to 1.0.
        Me.Opacity = NumericUpDown1.Value / 100
    End Sub

    Private Sub chkTopMost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTopMost.CheckedChanged
        Me.TopMost = chkTopMost.Checked
    End Sub

End Class
