Public Class AbortableBackgroundWorker
    Inherits System.ComponentModel.BackgroundWorker

    Private workerThread As System.Threading.Thread

    Protected Overrides Sub OnDoWork( _
     ByVal e As System.ComponentModel.DoWorkEventArgs)

        ' The thread is kept so Abort can target the thread that is running this work, and
        ' only while it runs it.
        workerThread = System.Threading.Thread.CurrentThread

        Try
            MyBase.OnDoWork(e)
        Catch ex As System.Threading.ThreadAbortException
            e.Cancel = True
            System.Threading.Thread.ResetAbort()
        Finally
            workerThread = Nothing
        End Try
    End Sub

    Public Sub Abort()
        If workerThread IsNot Nothing Then
            workerThread.Abort()
            workerThread = Nothing
        End If
    End Sub
End Class
