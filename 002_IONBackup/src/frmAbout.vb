''' <summary>
''' The about box: product, version, company and copyright as the assembly states them.
''' </summary>
Public Class frmAbout

    ''' <summary>
    ''' Each caption is read from My.Application.Info, so the box shows the assembly's attributes
    ''' and the form keeps no text of its own.
    ''' </summary>
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With My.Application.Info
                Me.Text = "About " & .Title
                lblProductName.Text = .ProductName
                lblVersion.Text = "Version " & .Version.ToString
                lblCompanyName.Text = .CompanyName
                lblCopyright.Text = .Copyright
                txtDescription.Text = .Description
            End With
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            ' The error box is titled with the name of the method that threw.
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbOK.Click
        ' A caller of ShowDialog gets OK as its return value.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
