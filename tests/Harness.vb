''' <summary>
''' Runs the program's windows on the test's own thread, as the program joins them, and answers
''' the dialogs they open.
''' </summary>
Friend Module Harness

    Public Const RegPath As String = "Software\Pridatra GmbH\PBTestMaster"

    ''' <summary>
    ''' The default main window of this thread, loaded and shown. My.Application describes the
    ''' program, and its command line holds aArgs, not what started the test runner.
    ''' </summary>
    Public Function StartMain(ByVal ParamArray aArgs() As String) As frmMain
        Dim oApplication As Object = PTMApp.My.MyProject.Application
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .SetValue(oApplication, New ApplicationServices.AssemblyInfo(GetType(frmMain).Assembly))
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .SetValue(oApplication, New ObjectModel.ReadOnlyCollection(Of String)(aArgs))
        Dim oMain As frmMain = PTMApp.My.MyProject.Forms.frmMain
        oMain.Show()
        Pump()
        Return oMain
    End Function

    Public Sub CloseMain(ByVal oMain As frmMain)
        If Not oMain.IsDisposed Then
            oMain.Close()
            oMain.Dispose()
        End If
        Pump()
    End Sub

    ''' <summary>
    ''' Pumps the messages of this thread until bDone answers True, or for a moment where it is
    ''' Nothing. False after iTimeout ms.
    ''' </summary>
    Public Function Pump(Optional ByVal bDone As Func(Of Boolean) = Nothing, Optional ByVal iTimeout As Integer = 10000) As Boolean
        Dim iStart As Integer = Environment.TickCount
        Do
            Application.DoEvents()
            If bDone IsNot Nothing AndAlso bDone() Then Return True
            Threading.Thread.Sleep(10)
        Loop While Environment.TickCount - iStart < If(bDone Is Nothing, 100, iTimeout)
        Return bDone Is Nothing
    End Function

    ''' <summary>
    ''' Calls a member that the program keeps private.
    ''' </summary>
    Public Function CallPrivate(ByVal oTarget As Object, ByVal sName As String, ByVal ParamArray aArgs() As Object) As Object
        Return oTarget.GetType.GetMethod(sName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oTarget, aArgs)
    End Function

    Public Function TempFolder() As String
        Dim sDir As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(sDir)
        Return sDir
    End Function

    Public Function RegistryValue(ByVal sName As String) As String
        Return MyRegistry.RegReadValue(sName, Nothing)
    End Function

End Module

''' <summary>
''' Answers every modal dialog that opens while it lives: a message box is recorded in Messages
''' and answered with MessageAnswer, any other dialog is handed to the handler, or cancelled.
''' </summary>
Friend Class DialogWatcher
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Dialogs As New List(Of Form)
    Public MessageAnswer As DialogResult = DialogResult.OK
    Private ReadOnly m_Handler As Action(Of Form)
    Private ReadOnly m_Handled As New HashSet(Of Form)
    Private WithEvents m_Timer As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal oHandler As Action(Of Form) = Nothing)
        m_Handler = oHandler
        m_Timer.Start()
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList
            If oForm.Modal AndAlso oForm.Visible AndAlso m_Handled.Add(oForm) Then
                ' A dialog that is shown again is answered again.
                AddHandler oForm.VisibleChanged, Sub() m_Handled.Remove(oForm)
                If oForm.GetType.Name = "MessageBoxForm" Then
                    Messages.Add(CStr(oForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oForm)))
                    oForm.DialogResult = MessageAnswer
                Else
                    Dialogs.Add(oForm)
                    If m_Handler IsNot Nothing Then
                        ' Run outside this tick, so that the timer answers the dialogs it opens.
                        oForm.BeginInvoke(New Action(Sub() m_Handler(oForm)))
                    Else
                        oForm.DialogResult = DialogResult.Cancel
                    End If
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub

End Class
