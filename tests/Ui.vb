Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the forms as a user does: mouse events through the controls' own handlers, and modal
''' windows answered from inside their message loop.
''' </summary>
Friend Module Ui
    Public Sub Mouse(ByVal control As Control, ByVal method As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {New MouseEventArgs(button, 1, x, y, 0)})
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
    ''' loop that shows it.
    ''' </summary>
    Public Sub WhenShown(ByVal typeName As String, ByVal action As Action(Of Form))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType().Name = typeName AndAlso f.Visible Then
                                           timer.Dispose()
                                           action(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub
End Module
