''' <summary>
''' Registration dialog: one link lets the user pick a license file, which is copied next to the
''' executable before offering a restart. Two other links open web pages through the shell, and a
''' button closes the form.
''' </summary>
Public Class frmRegister

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim dlg As OpenFileDialog = New OpenFileDialog()
        With dlg
            .Filter = "WhatsGoingOnInMyPC license|*.license"
            .Title = "Please, locate file WhatsGoingOnInMyPC.license"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    ' A failure here, such as a missing source or no write access to the startup
                    ' folder, is caught below and shown, and no restart is offered.
                    FileCopy(.FileName, Application.StartupPath & "\WhatsGoingOnInMyPC.license")
                    If MsgBox("Thank you for registration!" & vbCrLf & vbCrLf & _
                            "Now the program should be restarted.  Do you want restart right now?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' Only a Yes answer restarts; on No the copied file stays in place and the
                        ' dialog remains open.
                        Application.Restart()
                    End If
                Catch exp As Exception
                    MsgBox("Error: " & exp.Message, MsgBoxStyle.Critical)
                End Try
            End If
        End With
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' The "open" verb passes the address to the system's default handler for web links.
        Call ShellExecute(Me.Handle, "open", "http://secure.valnorio.example/order/product.asp?PID=YOUR_PRODUCT_ID", "", "", 0)
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Call ShellExecute(Me.Handle, "open", "http://valnorio.example/", "", "", 0)
    End Sub

End Class
