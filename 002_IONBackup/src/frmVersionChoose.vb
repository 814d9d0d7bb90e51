''' <summary>
''' Dialog that lists the stored versions of one backed-up file and lets the user pick one. The
''' caller passes the version collection to the ShowDialog overload, which fills one list row per
''' version. On OK, the same collection's row cursor is left on the chosen version, so after
''' DialogResult.OK the caller reads that version's fields through Versions.
''' </summary>
Public Class frmVersionChoose
    Private m_objVersions As TransferFileRecordVersions

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            If Me.lvwVersions.SelectedItems.Count = 0 Then
                MessageBox.Show("You must select a version!", "McFly!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Dim v As Integer
            ' A linear search moves the shared cursor and stops on the match, leaving the selected
            ' version current for the caller.
            For v = 0 To Me.m_objVersions.Count - 1
                Me.m_objVersions.CurrentRowPosition = v
                ' Tag holds the version ID stored when the list was filled.
                If Me.m_objVersions.ID = CInt(Me.lvwVersions.SelectedItems(0).Tag) Then
                    Exit For
                End If
            Next v
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' The error is logged and shown, and the dialog stays open.
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Friend ReadOnly Property Versions() As TransferFileRecordVersions
        Get
            Return Me.m_objVersions
        End Get
    End Property

    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal objFileVersions As TransferFileRecordVersions) As System.Windows.Forms.DialogResult
        Dim objRec As New BackupRecords
        ' Kept so the OK handler repositions this same collection.
        Me.m_objVersions = objFileVersions
        Dim intCounter As Integer
        For intCounter = 0 To objFileVersions.Count - 1
            objFileVersions.CurrentRowPosition = intCounter
            Dim lviFile As ListViewItem = Me.lvwVersions.Items.Add(objFileVersions.BackupDate.ToString)
            lviFile.SubItems.Add(objFileVersions.LastModified.ToString)
            lviFile.SubItems.Add(Formatter.GetSizeFromByteCount(objFileVersions.DestinationFileSize))
            ' The owning backup record decides the fourth column; if it cannot be loaded, the row
            ' reads "Cannot locate file".
            If objRec.SetByID(objFileVersions.BackupID) = BaseObj.ReturnValue.Success Then
                If objRec.JobType = Job.JobTypes.Backup Then
                Else
                    lviFile.SubItems.Add("Off-site")
                End If
            Else
                lviFile.SubItems.Add("Cannot locate file")

            End If

            lviFile.Tag = objFileVersions.ID
        Next
        ' The list is created and pending messages processed before the columns are sized to their
        ' headers.
        Me.lvwVersions.CreateControl()
        Application.DoEvents()
        Me.lvwVersions.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        Return MyBase.ShowDialog(owner)
    End Function

End Class
