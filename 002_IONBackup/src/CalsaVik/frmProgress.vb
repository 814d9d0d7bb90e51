' A progress form whose bar advances one step per second until it reaches the timeout count. The
' constructors chain to set the message, the timeout and whether the cancel button shows. The
' timer is created and started on Load and stopped again on closing and closed. The cancel button
' only sets a flag that callers read through CancelClicked. Handler errors are logged and then
' shown in a message box.
Imports ION_Backup
Namespace Global.CalsaVik
Public Class frmProgress
    ''' <summary>
    ''' The default of 30 is also copied into the bar maximum by the parameterless constructor, so
    ''' the bar fills after about 30 ticks.
    ''' </summary>
    Private m_intTimeout As Integer = 30
    Private WithEvents m_tmrTimeout As Windows.Forms.Timer
    Private m_blnCancelClicked As Boolean = False

#Region "CONSTRUCTORS"
    Friend Sub New()
        'Constructor
        'Initialize components
        InitializeComponent()
        ' The bar maximum tracks the timeout, so each tick fills one unit.
        Me.pbrProgress.Maximum = m_intTimeout
    End Sub

    Friend Sub New(ByVal strLabelMessage As String)
        'Overloaded constructor
        'Initialize components
        'Set message
        Me.New()
        Me.lblMsg.Text = strLabelMessage
    End Sub

    Friend Sub New(ByVal strLabelMessage As String, ByVal intTimeout As Integer)
        'Overloaded constructor
        'Initialize components
        'Set message
        'Set timeout
        Me.New(strLabelMessage)
        Me.Timeout = intTimeout
    End Sub
    ''' <summary>
    ''' This chains to the message-only constructor, so the timeout and cancel visibility are set
    ''' here directly.
    ''' </summary>
    Friend Sub New(ByVal strLabelMessage As String, ByVal intTimeout As Integer, ByVal blnShowCancel As Boolean)
        'Overloaded constructor
        'Initialize components
        'Set message
        'Set timeout
        Me.New(strLabelMessage)
        Me.Timeout = intTimeout
        Me.btnCancel.Visible = blnShowCancel
    End Sub
#End Region

#Region "PROPERTIES"
    Friend Property Timeout() As Integer
        Get
            Return m_intTimeout
        End Get
        Set(ByVal value As Integer)
            m_intTimeout = value
            ' A negative value is stored but leaves the bar maximum unchanged; a value of -1 keeps
            ' the old maximum and stops all ticking through the check in the Tick handler.
            If m_intTimeout >= 0 Then
                Me.pbrProgress.Maximum = m_intTimeout
            End If
        End Set
    End Property
    Friend ReadOnly Property CancelClicked() As Boolean
        Get
            Return m_blnCancelClicked
        End Get
    End Property
#End Region

#Region "EVENT HANDLERS"
    Private Sub m_tmrTimeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrTimeout.Tick
        Try
            ' With Timeout 30 the bar stops at 30 after 30 ticks; nothing here closes the form.
            If Me.Timeout > 0 Then
                If Me.pbrProgress.Value < Me.pbrProgress.Maximum Then
                    Me.pbrProgress.Value += 1
                End If
            End If
        Catch Ex As Exception
            g_objLogger.Log(Ex, "")
            Windows.Forms.MessageBox.Show(Ex.Message, Ex.TargetSite.Name, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub frmMessager_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.m_tmrTimeout.Stop()
        Catch Ex As Exception
            g_objLogger.Log(Ex, "")
            Windows.Forms.MessageBox.Show(Ex.Message, Ex.TargetSite.Name, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stopping in both closing and closed is harmless, because stopping an already stopped Forms
    ''' timer does nothing.
    ''' </summary>
    Private Sub frmMessager_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.m_tmrTimeout.Stop()
        Catch Ex As Exception
            g_objLogger.Log(Ex, "")
            Windows.Forms.MessageBox.Show(Ex.Message, Ex.TargetSite.Name, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub frmMessager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Assigning to the WithEvents field wires up m_tmrTimeout_Tick.
            Me.m_tmrTimeout = New Windows.Forms.Timer()
            Me.m_tmrTimeout.Interval = 1000
            Me.m_tmrTimeout.Start()
        Catch Ex As Exception
            g_objLogger.Log(Ex, "")
            Windows.Forms.MessageBox.Show(Ex.Message, Ex.TargetSite.Name, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' The form is not closed here; the caller must poll CancelClicked.
            Me.m_blnCancelClicked = True
        Catch Ex As Exception
            g_objLogger.Log(Ex, "")
            MsgBox(Ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region
End Class
End Namespace
