' Checks a plain-text manifest at UpdateUri on a background thread and raises UpdateAvailable when
' the manifest lists a version higher than the running application's. StartUpdateCheck hands the
' URI to the worker, DoWork fetches and compares versions and packs them into an
' UpdateCheckResult, and RunWorkerCompleted unpacks that result and raises the event.
' InstallUpdate is the follow-up step: it launches the updater program beside the executable and
' shuts the application down.
Imports System.ComponentModel

<DefaultEvent("UpdateAvailable")> _
Public Class AutoUpdate
    Private m_strUpdateUri As String
    Private m_strUpdaterExe As String
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach the DoWork and RunWorkerCompleted
    ''' handlers.
    ''' </summary>
    Private WithEvents m_bwUpdateWorker As BackgroundWorker

    Public Property UpdateUri As String
        Get
            Return m_strUpdateUri
        End Get
        Set(value As String)
            m_strUpdateUri = value
        End Set
    End Property

    Public Property UpdaterExe As String
        Get
            Return m_strUpdaterExe
        End Get
        Set(value As String)
            m_strUpdaterExe = value
        End Set
    End Property

    Public Sub New()
        m_bwUpdateWorker = New BackgroundWorker
        m_bwUpdateWorker.WorkerReportsProgress = True
    End Sub

    Public Sub New(strUpdateUri As String,
                   strUpdaterExe As String)
        ' Runs the parameterless constructor first so the worker exists before the fields are set.
        Me.new()
        m_strUpdateUri = strUpdateUri
        m_strUpdaterExe = strUpdaterExe
    End Sub

    Public Event UpdateAvailable(sender As Object,
                                 e As UpdateAvailableEventArgs)

    Private Sub m_bwUpdateWorker_DoWork(sender As Object,
                                        e As DoWorkEventArgs) _
    Handles m_bwUpdateWorker.DoWork
        Dim vCurrent As Version = GetCurrentVersion()
        Dim vUpdate As Version = GetUpdateVersion(CStr(e.Argument))
        If vUpdate IsNot Nothing AndAlso vCurrent < vUpdate Then
            e.Result = New UpdateCheckResult With {.UpdateAvailable = True,
                                                   .CurrentVersion = vCurrent,
                                                   .UpdateVersion = vUpdate}
        Else
            e.Result = New UpdateCheckResult With {.UpdateAvailable = False}
        End If
    End Sub

    Private Sub m_bwUpdateWorker_RunWorkerCompleted(sender As Object,
                                                    e As RunWorkerCompletedEventArgs) _
    Handles m_bwUpdateWorker.RunWorkerCompleted
        ' If DoWork threw, the error is dropped and no event is raised.
        If e.Error Is Nothing Then
            Dim ucrResult As UpdateCheckResult = CType(e.Result, UpdateCheckResult)
            If ucrResult.UpdateAvailable Then
                ' Raised from the completion handler, so subscribers run on the context the
                ' BackgroundWorker captured when the check started.
                RaiseEvent UpdateAvailable(Me, New UpdateAvailableEventArgs(ucrResult.CurrentVersion, ucrResult.UpdateVersion))
            End If
        End If
    End Sub

    Public Sub StartUpdateCheck()
        ' While a check is already running this call does nothing, because RunWorkerAsync on a
        ' busy worker throws.
        If Not m_bwUpdateWorker.IsBusy Then
            ' The URI is passed as the worker argument, so changing UpdateUri during a check does
            ' not affect that check.
            m_bwUpdateWorker.RunWorkerAsync(m_strUpdateUri)
        End If
    End Sub

    Public Sub InstallUpdate()
        ' The updater name is combined with the executable's folder; if UpdaterExe is an absolute
        ' path, Path.Combine returns it unchanged.
        Process.Start(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath),
                                      m_strUpdaterExe))
        Threading.Thread.Sleep(1000)
        Application.Exit()
    End Sub

    Private Function GetUpdateVersion(strManifestUri As String) As Version
        Dim vResult As Version = Nothing
        Try
            Dim hwr As Net.HttpWebRequest = CType(Net.WebRequest.Create(strManifestUri),
                                                  Net.HttpWebRequest)
            hwr.Method = "GET"
            ' ToString(2) keeps only the major and minor numbers, such as 2.3, in the user agent.
            hwr.UserAgent = "Rennovel POS/" & My.Application.Info.Version.ToString(2)
            hwr.Accept = "text/plain"
            hwr.Headers.Add("Accept-Charset", "utf-8")
            Dim wrsp As Net.WebResponse = hwr.GetResponse()
            Using strmStream As IO.Stream = wrsp.GetResponseStream(),
                  srrReader As New IO.StreamReader(strmStream, Text.Encoding.UTF8)
                While Not srrReader.EndOfStream
                    Dim strLine As String = srrReader.ReadLine
                    If strLine.StartsWith("ProductVersion = ") Then
                        ' A malformed version throws into the Catch below, so reading stops and
                        ' the highest version found before that line is still returned.
                        Dim vLineVersion As New Version(strLine.Substring(17))
                        If vResult Is Nothing OrElse vLineVersion > vResult Then
                            vResult = vLineVersion
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            ' Ignore any error, just return nothing
        End Try
        Return vResult
    End Function

    Private Function GetCurrentVersion() As Version
        Return My.Application.Info.Version
    End Function

    ''' <summary>
    ''' Carries the outcome from the worker thread to the completion handler through e.Result.
    ''' </summary>
    Private Class UpdateCheckResult
        Public UpdateAvailable As Boolean
        Public CurrentVersion As Version
        Public UpdateVersion As Version
    End Class

    Public Class UpdateAvailableEventArgs
        Inherits EventArgs

        Private m_vCurrentVersion As Version
        Public ReadOnly Property CurrentVersion() As Version
            Get
                Return m_vCurrentVersion
            End Get
        End Property

        Private m_vUpdateVersion As Version
        Public ReadOnly Property UpdateVersion() As Version
            Get
                Return m_vUpdateVersion
            End Get
        End Property

        Friend Sub New(vCurrentVersion As Version,
                       vUpdateVersion As Version)
            m_vCurrentVersion = vCurrentVersion
            m_vUpdateVersion = vUpdateVersion
        End Sub

    End Class
End Class
