Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user would: the INI beside the program, the controls' own events, and
''' answers to the modal dialogs that the program opens.
''' </summary>
Module Helpers

    Public ReadOnly Folder As String = Path.GetDirectoryName(Application.ExecutablePath)

    ''' <summary>Writes DualMonitorDisplay.ini afresh and starts the main form on it.</summary>
    Public Function Start(ParamArray Lines() As String) As DualMonitorDisplay
        File.WriteAllLines(Path.Combine(Folder, "DualMonitorDisplay.ini"), Lines)
        Dim Form As New DualMonitorDisplay
        Form.Show()
        Return Form
    End Function

    ''' <summary>Calls a control's protected On... method, as Windows' message would.</summary>
    Public Sub Raise(Target As Object, Name As String, e As EventArgs)
        Target.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {e})
    End Sub

    Public Function Mouse(Button As MouseButtons, X As Integer, Y As Integer) As MouseEventArgs
        Return New MouseEventArgs(Button, 1, X, Y, 0)
    End Function

    ''' <summary>Once a modal form opens, hands it to Action.</summary>
    Public Sub Answer(Action As Action(Of Form))
        Dim Timer As New Timer With {.Interval = 50}
        AddHandler Timer.Tick, Sub()
                                   For Each Dialog As Form In Application.OpenForms
                                       If Dialog.Modal Then
                                           Timer.Dispose()
                                           Action(Dialog)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        Timer.Start()
    End Sub

End Module
