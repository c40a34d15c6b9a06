Public Class ClipboardWatcher
    Inherits NativeWindow
    Implements IDisposable

    Private _hview As IntPtr

    <Runtime.InteropServices.DllImport("user32", EntryPoint:="SetClipboardViewer")> _
    Private Shared Function SetClipboardViewer(ByVal hWnd As IntPtr) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport("user32", EntryPoint:="ChangeClipboardChain")> _
    Private Shared Function ChangeClipboardChain(ByVal hWndRemove As IntPtr, ByVal hWndNewNext As IntPtr) As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32", EntryPoint:="SendMessage")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Created on first use of the class; the private constructor allows no other instance.
    ''' </summary>
    Public Shared Singleton As ClipboardWatcher = New ClipboardWatcher()

    Public Event Changed As EventHandler

    Private Sub New()
        CreateHandle(New CreateParams() With {.Caption = ""})
        ' Keeps the next viewer in the chain, to pass the messages on and to relink it in Dispose.
        _hview = SetClipboardViewer(Handle)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' 776 is 0x0308, sent when the clipboard content changes.
        Const WM_DRAWCLIPBOARD As Integer = 776
        ' 781 is 0x030D, sent when a viewer leaves the chain.
        Const WM_CHANGECBCHAIN As Integer = 781

        If m.Msg = WM_DRAWCLIPBOARD Then
            RaiseEvent Changed(Me, EventArgs.Empty)
            SendMessage(_hview, m.Msg, m.WParam, m.LParam)
        ElseIf m.Msg = WM_CHANGECBCHAIN Then
            If m.WParam = _hview Then
                _hview = m.LParam
            Else
                SendMessage(_hview, m.Msg, m.WParam, m.LParam)
            End If
        End If

        MyBase.WndProc(m)
    End Sub

    Private disposedValue As Boolean = False

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Repeated Dispose calls do nothing.
        If Not disposedValue Then
            If disposing Then

            End If

            ' Leaves the viewer chain, linking the next viewer to the one before.
            ChangeClipboardChain(Handle, _hview)
            ' Mono's X11 driver can destroy only a control's window; the watcher's hidden window
            ' is released and goes with the program.
            ReleaseHandle()
        End If

        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
