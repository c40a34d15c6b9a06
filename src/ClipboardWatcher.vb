Public Class ClipboardWatcher
    Inherits NativeWindow
    Implements IDisposable

    Private _hview As IntPtr

    <Runtime.InteropServices.DllImport("user32", EntryPoint:="SetClipboardViewer")> _
    Private Shared Function SetClipboardViewer(ByVal hWnd As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Created on first use of the class; the private constructor allows no other instance.
    ''' </summary>
    Public Shared Singleton As ClipboardWatcher = New ClipboardWatcher()

    Public Event Changed As EventHandler

    Private Sub New()
        CreateHandle(New CreateParams() With {.Caption = ""})
        ' Keeps the previous viewer so Dispose can give the slot back.
        _hview = SetClipboardViewer(Handle)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' 776 is 0x0308, sent when the clipboard content changes.
        Const WM_DRAWCLIPBOARD As Integer = 776

        If m.Msg = WM_DRAWCLIPBOARD Then
            RaiseEvent Changed(Me, EventArgs.Empty)
        End If

        MyBase.WndProc(m)
    End Sub

    Private disposedValue As Boolean = False

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Repeated Dispose calls do nothing.
        If Not disposedValue Then
            If disposing Then

            End If

            ' Mono's X11 driver can destroy only a control's window; the watcher's hidden window
            ' is released and goes with the program.
            ReleaseHandle()
            Dim hwtmp As IntPtr = SetClipboardViewer(_hview)
        End If

        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
