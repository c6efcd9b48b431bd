Option Strict On

Namespace Logging

    ''' <summary>
    ''' Process-wide log. Each entry goes to every listener added; with no listener it goes nowhere.
    ''' Logging never throws into the caller: a listener that fails is skipped for that entry.
    ''' </summary>
    Public NotInheritable Class Log

        Private Sub New()
        End Sub

        Private Shared ms_objSyncRoot As New Object
        ''' <summary>
        ''' Replaced, never changed in place, so an entry being written keeps the list it started with.
        ''' </summary>
        Private Shared ms_lstListeners As New List(Of LogListener)

        Public Shared Sub AddListener(llListener As LogListener)
            If llListener Is Nothing Then Return
            SyncLock ms_objSyncRoot
                ms_lstListeners = New List(Of LogListener)(ms_lstListeners) From {llListener}
            End SyncLock
        End Sub

        ''' <summary>
        ''' Nothing, or a listener that was never added, is ignored.
        ''' </summary>
        Public Shared Sub RemoveListener(llListener As LogListener)
            If llListener Is Nothing Then Return
            SyncLock ms_objSyncRoot
                Dim lstListeners As New List(Of LogListener)(ms_lstListeners)
                lstListeners.Remove(llListener)
                ms_lstListeners = lstListeners
            End SyncLock
        End Sub

        Public Shared Sub LogDebug(strMessage As String)
            Write(LogLevel.Debug, strMessage, Nothing)
        End Sub

        Public Shared Sub LogInfo(strMessage As String)
            Write(LogLevel.Info, strMessage, Nothing)
        End Sub

        Public Shared Sub LogWarning(strMessage As String)
            Write(LogLevel.Warning, strMessage, Nothing)
        End Sub

        Public Shared Sub LogError(strMessage As String)
            Write(LogLevel.Error, strMessage, Nothing)
        End Sub

        Public Shared Sub LogError(strMessage As String, exError As Exception)
            Write(LogLevel.Error, strMessage, exError)
        End Sub

        Public Shared Sub LogFatal(strMessage As String, exError As Exception)
            Write(LogLevel.Fatal, strMessage, exError)
        End Sub

        Private Shared Sub Write(llLevel As LogLevel, strMessage As String, exError As Exception)
            Dim dTimestamp As Date = Date.Now

            For Each llListener In ms_lstListeners
                Try
                    llListener.Write(dTimestamp, llLevel, strMessage, exError)
                Catch ex As Exception
                    ' A broken log must not break the page or job that logs.
                End Try
            Next
        End Sub

    End Class

End Namespace
