Imports System.IO

' The tests share the settings file beside the running executable, so none runs beside another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets its own folder and starts and ends with no settings file.
''' </summary>
Public MustInherit Class TestBase
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ralnonix-" & Guid.NewGuid().ToString("N"))

    ' Settings keeps its .dat beside the executable, named after it.
    Protected Shared ReadOnly DatPath As String = Path.Combine(Application.StartupPath, Path.GetFileNameWithoutExtension(Application.ExecutablePath) & ".dat")

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        File.Delete(DatPath)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(DatPath)
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>The main form as the program opens it.</summary>
    Protected Shared Function OpenMain() As main
        Dim form As New main
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Runs action while a timer on this thread hands each modal window it opens (MsgBox, dialog)
    ''' to answer, which closes it by default, and returns how many it met.
    ''' </summary>
    Protected Shared Function WithModals(action As Action, Optional answer As Action(Of Form) = Nothing) As Integer
        Dim met As New List(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                    If Not met.Contains(f) Then met.Add(f)
                    If answer Is Nothing Then f.Close() Else answer(f)
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return met.Count
    End Function

End Class
