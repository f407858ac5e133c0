' Wmi.vb - a stand-in for Windows' WMI, for the automatic port search (自動) under Mono, where the
' run-time's GetObject cannot bind the "winmgmts:" moniker. Compiled into the program off Windows only
' (src/EVNOTRO.vbproj); in the root namespace, FindComPortFromKey's GetObject call binds to it.
' ExecQuery answers the program's one query (Win32_PNPEntity, serial ports) with one item per serial
' port this machine has, named "<kind> (<port>)" as Device Manager names ports.
Friend Module Wmi

    ' The program's one moniker is "winmgmts:\\.\root\cimv2".
    Public Function GetObject(ByVal PathName As String) As Object
        Return New WmiService()
    End Function

    Friend Class WmiService
        Public Function ExecQuery(ByVal query As String) As Object
            Dim items As New List(Of WmiPort)
            For Each port As String In System.IO.Ports.SerialPort.GetPortNames()
                Dim kind As String = "Communications Port"
                If port.StartsWith("/dev/ttyUSB") Then
                    kind = "USB Serial Port"
                ElseIf port.StartsWith("/dev/ttyACM") Then
                    kind = "USB Serial Device"
                End If
                items.Add(New WmiPort With {.Name = kind & " (" & port & ")"})
            Next
            Return items
        End Function
    End Class

    Friend Class WmiPort
        Public Property Name As String
    End Class

End Module
