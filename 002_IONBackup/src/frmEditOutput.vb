''' <summary>
''' Dialog that edits the output settings of one Job. Changes reach the job only through OK; Cancel
''' leaves it untouched.
''' </summary>
Public Class frmEditOutput
    Private m_objJob As Job
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI        'used to show exception when they come up


    Friend Sub New(ByVal objJob As Job, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)
        Try
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            m_objJob = objJob
            m_rmsIONengine = rmsIONengine
            m_objWizard = objWizard

            ' The combos are filled before any Text is set below, because setting Text on a
            ' drop-down list only selects an existing item. These item strings must match the
            ' literals used here and in OK_Button_Click exactly.
            frmWizardGUI.PopulateBackupOutputCombo(cboType)
            frmWizardGUI.PopulateBackupCompressionCombo(cboCompression)
            frmWizardGUI.PopulateBackupEncryptionCombo(cboEncryption)
            With objJob
                'output type
                If .OutputFileType = MessageTranslator.OutputFileTypes.SameAsOriginal Then
                    cboType.Text = "Same as Original"
                Else
                    ' Choosing Zip here raises cboType_SelectedIndexChanged. That shows the zip
                    ' controls and fills a blank compression with "Normal" and a blank encryption
                    ' with "None" before the job's own values overwrite them.
                    cboType.Text = "Zip"
                End If

                'compression
                If .OutputFileType = MessageTranslator.OutputFileTypes.SameAsOriginal Then
                    ' Left blank; if Zip is picked later, the type handler fills in "Normal".
                    cboCompression.SelectedIndex = -1
                Else
                    ' A level not listed below leaves the "Normal" default put in by the type
                    ' handler.
                    Select Case .Compression
                        Case Dart.PowerTCP.Zip.CompressionLevel.Best
                            cboCompression.Text = "Best (slow)"
                        Case Dart.PowerTCP.Zip.CompressionLevel.Normal
                            cboCompression.Text = "Normal"
                        Case Dart.PowerTCP.Zip.CompressionLevel.Fast
                            cboCompression.Text = "Fast"
                    End Select
                End If
                'See if the object has a password set to it
                If .Password <> "" Then
                    'If the object has a password
                    'check what type of encrypton it has
                    If .Encryption = Dart.PowerTCP.Zip.Encryption.None Then
                        ' Encryption is read from the job only when it has a password. Without one
                        ' the dialog shows "None" whatever Encryption holds.
                        cboEncryption.Text = "None"
                    ElseIf .Encryption = Dart.PowerTCP.Zip.Encryption.Standard Then
                        cboEncryption.Text = "Standard"
                    ElseIf .Encryption = Dart.PowerTCP.Zip.Encryption.AES128 Then
                        cboEncryption.Text = "AES 128 bit"
                    ElseIf .Encryption = Dart.PowerTCP.Zip.Encryption.AES192 Then
                        cboEncryption.Text = "AES 192 bit"
                    ElseIf .Encryption = Dart.PowerTCP.Zip.Encryption.AES256 Then
                        cboEncryption.Text = "AES 256 bit"
                    Else
                        'set blank if no enctryption is set
                        cboEncryption.SelectedIndex = -1
                    End If

                    'put the password in the textbox
                    txtPassword.Text = .Password

                Else
                    'Reset password related textboxes
                    txtPassword.Clear()
                    ' This raises cboEncryption_SelectedIndexChanged, which hides the password
                    ' fields.
                    cboEncryption.Text = "None"
                End If
            End With

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the same instance given to New; OK writes into it directly.
    ''' </summary>
    Friend ReadOnly Property Job() As Job
        Get
            Return m_objJob
        End Get
    End Property

    ''' <summary>
    ''' Checks run in order and only the first failing one is reported. Hidden controls are never
    ''' required.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOK.Click
        Try
            Dim strMessage As String = ""

            'zip must be selected
            If cboType.Text.Trim = "" Then
                strMessage = "You must select an output type"
                cboType.Focus()
                'compression must be selected and visible
            ElseIf cboType.Text.Trim = "" And cboCompression.Visible = True Then
                strMessage = "You must select an compression level"
                cboCompression.Focus()
                'encryption must be selected and visible
            ElseIf cboEncryption.Text.Trim = "" And cboEncryption.Visible = True Then
                strMessage = "You must select the type of encryption and provide a password"
                cboEncryption.Focus()
                'password must be entered and visible
            ElseIf (txtPassword.Text.Trim = "" And txtPassword.Visible = True) Then
                strMessage = "You must enter a password"
                txtPassword.Focus()
            End If
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "Important", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            With m_objJob

                'Get  and apply the compression level
                Select Case cboCompression.Text
                    Case "Best (slow)"
                        .Compression = Dart.PowerTCP.Zip.CompressionLevel.Best
                    Case "Normal"
                        .Compression = Dart.PowerTCP.Zip.CompressionLevel.Normal
                    Case "Fast"
                        .Compression = Dart.PowerTCP.Zip.CompressionLevel.Fast
                    Case Else
                        ' A blank level, as left for "Same as Original", is saved as Fast.
                        .Compression = Dart.PowerTCP.Zip.CompressionLevel.Fast
                End Select

                'Get the password and add it to the job
                .Password = txtPassword.Text

                'get the type of output file
                If cboType.Text.Contains("Same") Then
                    .OutputFileType = MessageTranslator.OutputFileTypes.SameAsOriginal
                ElseIf cboType.Text.Contains("Zip") Then
                    .OutputFileType = MessageTranslator.OutputFileTypes.Zip
                Else
                    ' The job keeps its previous OutputFileType and the dialog still closes with
                    ' OK.
                    MsgBox("Output type not recognized")
                End If

                'Get the type of encryption
                Select Case cboEncryption.Text
                    ' A blank choice, as left when a stored encryption matched no item, is saved
                    ' as None.
                    Case "None", ""
                        .Encryption = Dart.PowerTCP.Zip.Encryption.None
                    Case "Standard"
                        .Encryption = Dart.PowerTCP.Zip.Encryption.Standard
                    Case "AES 128 bit"
                        .Encryption = Dart.PowerTCP.Zip.Encryption.AES128
                    Case "AES 192 bit"
                        .Encryption = Dart.PowerTCP.Zip.Encryption.AES192
                    Case "AES 256 bit"
                        .Encryption = Dart.PowerTCP.Zip.Encryption.AES256
                    Case Else
                        ' The job keeps its previous Encryption and the dialog still closes with
                        ' OK.
                        MsgBox("Encryption level not recognized")
                End Select

            End With
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        Try
            If cboType.Text.Contains("Zip") Then
                cboCompression.Visible = True
                cboEncryption.Visible = True
                lblCompression.Visible = True
                lblEncryption.Visible = True
                If cboCompression.Text = "" Then cboCompression.Text = "Normal"
                If cboEncryption.Text = "" Then cboEncryption.Text = "None"

            Else
                cboCompression.Visible = False
                cboEncryption.Visible = False
                lblCompression.Visible = False
                lblEncryption.Visible = False
            End If
            'This should hide or show the password field
            cboEncryption_SelectedIndexChanged(sender, e)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub cboEncryption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEncryption.SelectedIndexChanged
        'Show or hide the password text options based on if an
        'encryption type is selected that need a password
        'NOTE encryption and password is only visible if output file is Zip
        Try

            ' Only these four choices need a password; "None" or a blank choice hides the fields.
            If cboEncryption.Text = "AES 128 bit" _
                    Or cboEncryption.Text = "AES 192 bit" _
                    Or cboEncryption.Text = "AES 256 bit" _
                    Or cboEncryption.Text = "Standard" Then

                'Show the password options
                'since the selected encryption encryption needs
                'a password
                lblPassword.Visible = True
                txtPassword.Visible = True
            Else
                'No encrytion or no encryption selected

                'Hide the password options
                lblPassword.Visible = False
                txtPassword.Visible = False
            End If

            ' This raises CheckedChanged only if the box was checked. From the designer's
            ' unchecked start, the '#' mask set there stays on.
            chkShowPassword.Checked = False
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub chkShowPassword_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowPassword.CheckedChanged
        Try
            ' Unchecked masks the text with '#'; checked shows it in clear.
            If Not chkShowPassword.Checked Then
                txtPassword.PasswordChar = "#"
            Else
                'Use no special character, so we see the password
                txtPassword.PasswordChar = ""
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked
        ' The container's own cancel takes the same path as the Cancel button.
        Cancel_Button_Click(Nothing, Nothing)
    End Sub

End Class
