Imports System.IO
Imports System.Threading

Namespace ION_Engine
''' <summary>
''' Copies one file at a time on a background thread through a buffer of a set size. Copy returns
''' at once; callers poll IsBusy, read PercentComplete, and may Cancel. A failure is kept in
''' Errored and ErrorMessage and raised as the Exception event before IsBusy clears, so handlers
''' still see SourcePath and DestinationPath. A cancelled copy counts as an error and its partly
''' written destination is deleted.
''' </summary>
Public Class FileMover2

    Friend Event Exception(ByVal sender As Object, ByVal e As ExceptionArgs)
    Friend Event StatusUpdate(ByVal lngTotalBytes As Long, ByVal lngBytesProcessed As Long)

    Private m_intBufferSize As Integer
    Private m_blnPreserveFileTimes As Boolean
    Private m_strSourcePath As String = ""
    Private m_strDestinationPath As String = ""
    Private m_blnIsBusy As Boolean = False
    Private m_blnErrored As Boolean = False
    Private m_strErrorMessage As String = ""
    Private m_intPercentComplete As Integer = 0
    Private m_blnCancelRequested As Boolean = False

    ''' <param name="intBufferSize">Bytes read and written per step.</param>
    ''' <param name="blnPreserveFileTimes">Give the copy the source's creation and write times.</param>
    Friend Sub New(ByVal intBufferSize As Integer, ByVal blnPreserveFileTimes As Boolean)
        If intBufferSize <= 0 Then intBufferSize = 1024000
        m_intBufferSize = intBufferSize
        m_blnPreserveFileTimes = blnPreserveFileTimes
    End Sub

#Region "Properties"
    Friend Property SourcePath() As String
        Get
            Return m_strSourcePath
        End Get
        Set(ByVal Value As String)
            m_strSourcePath = Value
        End Set
    End Property

    Friend Property DestinationPath() As String
        Get
            Return m_strDestinationPath
        End Get
        Set(ByVal Value As String)
            m_strDestinationPath = Value
        End Set
    End Property

    Friend ReadOnly Property IsBusy() As Boolean
        Get
            Return m_blnIsBusy
        End Get
    End Property

    Friend ReadOnly Property Errored() As Boolean
        Get
            Return m_blnErrored
        End Get
    End Property

    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return m_strErrorMessage
        End Get
    End Property

    Friend ReadOnly Property PercentComplete() As Integer
        Get
            Return m_intPercentComplete
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Starts copying SourcePath to DestinationPath (replacing it) in the background.
    ''' </summary>
    Friend Sub Copy()
        If m_blnIsBusy Then Throw New InvalidOperationException("A copy is already in progress.")
        m_blnErrored = False
        m_strErrorMessage = ""
        m_intPercentComplete = 0
        m_blnCancelRequested = False
        m_blnIsBusy = True

        Dim t As New Thread(AddressOf CopyFile)
        t.IsBackground = True
        t.Start(New String() {m_strSourcePath, m_strDestinationPath})
    End Sub

    ''' <summary>
    ''' Asks a running copy to stop after the current buffer.
    ''' </summary>
    Friend Sub Cancel()
        m_blnCancelRequested = True
    End Sub

    Private Sub CopyFile(ByVal objPaths As Object)
        Dim strPaths As String() = CType(objPaths, String())
        Dim strSource As String = strPaths(0)
        Dim strDestination As String = strPaths(1)
        Try
            Dim lngTotal As Long = New FileInfo(strSource).Length
            Dim lngDone As Long = 0
            Dim bytBuffer(m_intBufferSize - 1) As Byte
            Using fsIn As New FileStream(strSource, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, m_intBufferSize)
                Using fsOut As New FileStream(strDestination, FileMode.Create, FileAccess.Write, FileShare.None, m_intBufferSize)
                    Dim intRead As Integer = fsIn.Read(bytBuffer, 0, bytBuffer.Length)
                    While intRead > 0
                        If m_blnCancelRequested Then Throw New OperationCanceledException("The copy was cancelled.")
                        fsOut.Write(bytBuffer, 0, intRead)
                        lngDone += intRead
                        If lngTotal > 0 Then m_intPercentComplete = CInt((lngDone * 100) \ lngTotal)
                        RaiseEvent StatusUpdate(lngTotal, lngDone)
                        intRead = fsIn.Read(bytBuffer, 0, bytBuffer.Length)
                    End While
                End Using
            End Using
            m_intPercentComplete = 100
            If m_blnPreserveFileTimes Then
                File.SetCreationTime(strDestination, File.GetCreationTime(strSource))
                File.SetLastWriteTime(strDestination, File.GetLastWriteTime(strSource))
            End If
        Catch ex As System.Exception
            m_blnErrored = True
            m_strErrorMessage = ex.Message
            If TypeOf ex Is OperationCanceledException Then
                Try
                    If File.Exists(strDestination) Then File.Delete(strDestination)
                Catch exDelete As System.Exception
                    'The partial file stays
                End Try
            End If
            Try
                Dim e As New ExceptionArgs
                e.Exception = ex
                RaiseEvent Exception(Me, e)
            Catch exHandler As System.Exception
                'A failing handler must not leave the copy busy
            End Try
        Finally
            m_blnIsBusy = False
        End Try
    End Sub
#End Region

End Class
End Namespace
