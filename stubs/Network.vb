' Stand-in, compiled in only where the OS is not Windows: in Mono's Visual Basic run-time library
' the progress dialog that My.Computer.Network shows for showUI True throws NullReferenceException
' before any transfer. The two calls that the program makes go to the library without the dialog.
Namespace My

    Partial Friend Class MyComputer

        Private ReadOnly _Network As New MonoNetwork

        Public Shadows ReadOnly Property Network() As MonoNetwork
            Get
                Return _Network
            End Get
        End Property
    End Class

    Friend Class MonoNetwork
        Inherits Global.Microsoft.VisualBasic.Devices.Network

        Public Shadows Sub UploadFile(ByVal sourceFileName As String, ByVal address As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer, ByVal onUserCancel As FileIO.UICancelOption)
            MyBase.UploadFile(sourceFileName, address, userName, password, False, connectionTimeout, onUserCancel)
        End Sub

        Public Shadows Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer, ByVal overwrite As Boolean)
            MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)
        End Sub
    End Class
End Namespace
