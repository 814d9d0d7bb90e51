''' <summary>
''' Shows a modal dialog with a station name, its current IP address and an editable alternate IP
''' address. Callers fill the three text boxes through the ShowDialog overload or the properties.
''' After the dialog closes, they read AlternateIP back. The OK and Cancel handlers set the
''' DialogResult that ShowDialog returns, then close the form. The properties read and write the
''' text boxes directly, so the controls hold all of the dialog's values.
''' </summary>
Public Class frmAlternateIp

#Region "Public Properties"
    
    ''' <summary>
    ''' Station Name
    ''' </summary>
    Friend Property StationName() As String
        Get
            Return Me.txtStationName.Text
        End Get
        Set(ByVal value As String)
            Me.txtStationName.Text = value
        End Set
    End Property
    
    ''' <summary>
    ''' Current IP Address
    ''' </summary>
    Friend Property CurrentIP() As String
        Get
            Return Me.txtCurrentIP.Text
        End Get
        Set(ByVal value As String)
            Me.txtCurrentIP.Text = value
        End Set
    End Property
    
    ''' <summary>
    ''' Alternate IP Address
    ''' </summary>
    Friend Property AlternateIP() As String
        Get
            Return Me.txtAlternateIPAddress.Text
        End Get
        Set(ByVal value As String)
            Me.txtAlternateIPAddress.Text = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Fills the text boxes before showing the form, so they are filled when it opens. The call
    ''' then blocks until the form closes and returns the result set by the button handlers.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal strStationName As String, ByVal strCurrentIP As String, ByVal strAlternateIP As String) As DialogResult
        Me.txtStationName.Text = strStationName
        Me.txtCurrentIP.Text = strCurrentIP
        Me.txtAlternateIPAddress.Text = strAlternateIP
        Return MyBase.ShowDialog(owner)
    End Function

#End Region

#Region "User Interface Events"

    ''' <summary>
    ''' OK button clicked.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles upbOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel button clicked.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles upbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The alternate IP textbox has been entered, select all the text.
    ''' </summary>
    Private Sub txtAlternateIPAddress_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtAlternateIPAddress.Enter
        ' Selecting all the text on entry lets a typed address replace the old one instead of
        ' adding to it.
        Me.txtAlternateIPAddress.SelectAll()
    End Sub

#End Region

End Class
