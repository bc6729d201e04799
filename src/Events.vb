''' <summary>
''' Three delegate signatures each pair a sender object with text, TCP-data or byte event arguments.
''' </summary>
Public Delegate Sub TxtEventHandler(ByVal sender As Object, ByVal e As TxtEventArgs)
Public Delegate Sub TCPDataReceivedEventHandler(ByVal sender As Object, ByVal e As TCPDataReceivedEventArgs)
Public Delegate Sub ByteEventHandler(ByVal sender As Object, ByVal e As ByteEventArgs)
