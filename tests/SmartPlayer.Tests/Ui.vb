Imports System.Threading

''' <summary>
''' Runs the player's forms on one UI thread with its own message loop, as the program does, and
''' closes each message box they show, keeping its text.
''' </summary>
Module Ui
    Private s_Invoker As Control
    Public ReadOnly Messages As New List(Of String)

    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim thread As New Thread(
            Sub()
                s_Invoker = New Control()
                s_Invoker.CreateControl()
                Dim closer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler closer.Tick, AddressOf CloseMessageBoxes
                closer.Start()
                ready.Set()
                Application.Run()
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        ready.WaitOne()
    End Sub

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If form.GetType().Name = "MessageBoxForm" Then
                Dim text As Reflection.FieldInfo = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                SyncLock Messages
                    Messages.Add(CStr(text.GetValue(form)))
                End SyncLock
                form.Close()
            End If
        Next
    End Sub

    ''' <summary>Runs action on the UI thread and returns the messages shown meanwhile.</summary>
    Function Run(ByVal action As Action) As List(Of String)
        If s_Invoker Is Nothing Then Start()
        SyncLock Messages
            Messages.Clear()
        End SyncLock
        s_Invoker.Invoke(action)
        SyncLock Messages
            Return Messages.ToList()
        End SyncLock
    End Function

    ''' <summary>Starts action on the UI thread without waiting for it, as for a modal dialog.</summary>
    Sub Post(ByVal action As Action)
        If s_Invoker Is Nothing Then Start()
        s_Invoker.BeginInvoke(action)
    End Sub

    Function Read(Of T)(ByVal value As Func(Of T)) As T
        If s_Invoker Is Nothing Then Start()
        Return CType(s_Invoker.Invoke(value), T)
    End Function

    ''' <summary>Waits, while the UI thread runs, until condition holds on it.</summary>
    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal msTimeout As Integer = 5000) As Boolean
        Dim waited As Stopwatch = Stopwatch.StartNew()
        While waited.ElapsedMilliseconds < msTimeout
            If Read(condition) Then Return True
            Thread.Sleep(50)
        End While
        Return False
    End Function
End Module
