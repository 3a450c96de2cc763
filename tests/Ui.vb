Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the forms as a user does: events through the controls' own handlers, and modal windows
''' answered from inside their message loop.
''' </summary>
Friend Module Ui
    ''' <summary>
    ''' Raises a control's event through its protected On method, as the window system does.
    ''' </summary>
    Public Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        control.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(control, {e})
    End Sub

    Public Sub Mouse(ByVal control As Control, ByVal method As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left, Optional ByVal delta As Integer = 0)
        Raise(control, method, New MouseEventArgs(button, 1, x, y, delta))
    End Sub

    ''' <summary>
    ''' A press and release at one point.
    ''' </summary>
    Public Sub Click(ByVal control As Control, ByVal x As Integer, ByVal y As Integer)
        Mouse(control, "OnMouseDown", x, y)
        Mouse(control, "OnMouseUp", x, y)
    End Sub

    ''' <summary>
    ''' Runs action once on the first shown form whose class has this name, from within the modal
    ''' loop that shows it; with no action the form is closed. Dispose the timer it returns to stop
    ''' waiting.
    ''' </summary>
    Public Function WhenShown(ByVal typeName As String, Optional ByVal action As Action(Of Form) = Nothing) As Timer
        Dim timer As New Timer With {.Interval = 50}
        Dim ticks As Integer
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType().Name = typeName AndAlso f.Visible Then
                                           timer.Dispose()
                                           If action Is Nothing Then f.Close() Else action(f)
                                           Return
                                       End If
                                   Next
                                   ' After two seconds another modal window would hold the test: it is closed.
                                   ticks += 1
                                   If ticks = 40 Then
                                       timer.Dispose()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                           f.Close()
                                       Next
                                   End If
                               End Sub
        timer.Start()
        Return timer
    End Function

    Private Declare Function GetGuiResources Lib "user32" (ByVal process As IntPtr, ByVal flags As Integer) As Integer

    ''' <summary>
    ''' The GDI objects this process holds (GR_GDIOBJECTS).
    ''' </summary>
    Public Function GdiObjects() As Integer
        Return GetGuiResources(Diagnostics.Process.GetCurrentProcess().Handle, 0)
    End Function

    ''' <summary>
    ''' A new picture file of the given size.
    ''' </summary>
    Public Function NewPicture(ByVal width As Integer, ByVal height As Integer) As String
        Dim path As String = IO.Path.GetTempFileName() & ".png"
        Using bmp As New Bitmap(width, height)
            bmp.Save(path, Imaging.ImageFormat.Png)
        End Using
        Return path
    End Function
End Module

''' <summary>
''' Tests on the main window as the program makes it, shown.
''' </summary>
Public MustInherit Class OnMainWindow
    Implements IDisposable

    Protected ReadOnly main As New frmMain

    Public Sub New()
        main.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Dispose()
    End Sub
End Class
