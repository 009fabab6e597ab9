Imports Microsoft.Win32
Imports SmartPlayer

''' <summary>A test with its own main window, shown on the UI thread as the program shows it.</summary>
Public MustInherit Class WithPlayer
    Implements IDisposable

    Private m_Player As frmSmartPlayer

    Protected Shared Function Key() As RegistryKey
        Return Registry.CurrentUser.CreateSubKey("Software\ZaldeTix\SmartCapture\1.0")
    End Function

    Protected Function Player() As frmSmartPlayer
        If m_Player Is Nothing Then
            Ui.Run(Sub()
                       m_Player = New frmSmartPlayer()
                       m_Player.Show()
                   End Sub)
        End If
        Return m_Player
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub()
                   For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                       form.Close()
                   Next
               End Sub)
    End Sub

    ''' <summary>Calls one of a form's own event handlers, as the form's event would.</summary>
    Protected Shared Sub Handle(ByVal form As Object, ByVal handler As String, ByVal e As EventArgs)
        form.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form, e})
    End Sub
End Class
