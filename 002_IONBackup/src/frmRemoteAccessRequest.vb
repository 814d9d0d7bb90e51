''' <summary>
''' Asks the user whether to allow a remote access request from a named station, returning OK to
''' allow or Cancel to deny as the form's dialog result. The constructor starts a one-second Windows
''' Forms timer, and each tick updates a countdown label. When the counter reaches the configured
''' timeout, the configured timeout action decides the result and the form closes. Closing the form
''' by any path stops and disposes the timer.
''' </summary>
Public Class frmRemoteAccessRequest
    Private m_intStationID As Integer = 0
    Private m_intTimeout As Integer = 0
    ''' <summary>
    ''' Counts elapsed ticks, each about one second, and is compared against m_intTimeout.
    ''' </summary>
    Private m_intTimeoutCounter As Integer = 0
    Private m_enmTimeoutAction As GlobalSettings.RemoteAccessTimeoutOptions

    Friend Sub New(ByVal intStationID As Integer, ByVal strStationName As String, ByVal intTimeout As Integer, ByVal enmTimeoutAction As GlobalSettings.RemoteAccessTimeoutOptions)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblMsg.Text = "A remote access request has been received from " & strStationName & ".  If you choose to allow this connection your session will be ended.  Please choose an option below."
        m_intTimeout = intTimeout
        m_enmTimeoutAction = enmTimeoutAction

        ' At 1000 ms, each tick counts one second of the countdown.
        m_tmrTimeout.Interval = 1000
        m_tmrTimeout.Start()
    End Sub
    Private Sub btnAllow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllowAccess.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnDeny_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDenyAccess.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private WithEvents m_tmrTimeout As New System.Windows.Forms.Timer
    Private Sub frmRemoteAccessRequest_TimeoutFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        m_tmrTimeout.Stop()
        m_tmrTimeout.Dispose()
    End Sub
    Private Sub m_tmrTimeout_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrTimeout.Tick
        Try
            ' With a timeout of 30, the first 30 ticks show 30 down to 1 seconds, and the 31st
            ' tick (counter 30) acts. A timeout of 0 acts on the first tick.
            If m_intTimeoutCounter >= m_intTimeout Then
                lblTimeout.Text = "Timeout!"
                Application.DoEvents()

                ' Any action other than AllowAccess denies.
                If m_enmTimeoutAction = GlobalSettings.RemoteAccessTimeoutOptions.AllowAccess Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
                Me.Close()
            Else
                ' Strips "Access" from the enum name, so AllowAccess reads as "Allow".
                lblTimeout.Text = "If an option is not chosen in " & m_intTimeout - m_intTimeoutCounter & " seconds then ION will automatically " & m_enmTimeoutAction.ToString.Replace("Access", "") & " access."
                Application.DoEvents()
                m_intTimeoutCounter += 1
            End If

        Catch ex As Exception
            ' Errors are logged, not rethrown, so the timer keeps ticking.
            g_objLogger.Log(ex, "")
        End Try
    End Sub

End Class
