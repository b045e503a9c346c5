' Stand-in for System.IO.Ports.SerialPort, compiled in only when not building on Windows: Mono's
' port cannot serve this program here. It holds only the members Form1 uses. The ports are those
' of SerialCables: COM1 and COM2 each reach a MotorJoyController of their own, COM3 has nothing
' attached. Bytes written go to the device on the port; its answer waits in the input buffer and
' DataReceived is raised on a background thread, as the real port does.
Imports System.ComponentModel
Imports System.Text
Imports System.Threading

Namespace Global.System.IO.Ports

    Public Delegate Sub SerialDataReceivedEventHandler(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

    Public Class SerialDataReceivedEventArgs
        Inherits EventArgs
    End Class

    Public Class SerialPort
        Inherits Component

        Private Shared ReadOnly Holders As New Dictionary(Of String, SerialPort)
        Private ReadOnly InBuffer As New List(Of Byte)
        Private strOpenName As String

        Public Property PortName As String = "COM1"
        Public Property BaudRate As Integer = 9600
        Public Property ReceivedBytesThreshold As Integer = 1
        Public Property Encoding As Encoding = New ASCIIEncoding()
        Public Event DataReceived As SerialDataReceivedEventHandler

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Shared Function GetPortNames() As String()
            Return Global.GaltaNor.SerialCables.Names()
        End Function

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return strOpenName IsNot Nothing
            End Get
        End Property

        ' Writes go out at once, so nothing waits to be sent.
        Public ReadOnly Property BytesToWrite As Integer
            Get
                Return 0
            End Get
        End Property

        Public Sub Open()
            SyncLock Holders
                If IsOpen Then Throw New InvalidOperationException("The port is already open.")
                If Not Global.GaltaNor.SerialCables.Names().Contains(PortName) Then Throw New IOException("The port '" & PortName & "' does not exist.")
                If Holders.ContainsKey(PortName) Then Throw New UnauthorizedAccessException("Access to the port '" & PortName & "' is denied.")
                Holders(PortName) = Me
                strOpenName = PortName
            End SyncLock
        End Sub

        Public Sub Close()
            SyncLock Holders
                If IsOpen Then Holders.Remove(strOpenName)
                strOpenName = Nothing
            End SyncLock
            DiscardInBuffer()
        End Sub

        Public Sub DiscardInBuffer()
            SyncLock InBuffer
                InBuffer.Clear()
            End SyncLock
        End Sub

        Public Sub DiscardOutBuffer()
        End Sub

        Public Sub Write(ByVal text As String)
            If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
            Dim device As Func(Of Byte(), Byte()) = Global.GaltaNor.SerialCables.Device(strOpenName)
            If device Is Nothing Then Exit Sub
            Dim reply() As Byte = device(Encoding.GetBytes(text))
            If reply Is Nothing OrElse reply.Length = 0 Then Exit Sub
            SyncLock InBuffer
                InBuffer.AddRange(reply)
            End SyncLock
            ThreadPool.QueueUserWorkItem(Sub() RaiseEvent DataReceived(Me, New SerialDataReceivedEventArgs()))
        End Sub

        Public Function ReadExisting() As String
            SyncLock InBuffer
                Dim text As String = Encoding.GetString(InBuffer.ToArray())
                InBuffer.Clear()
                Return text
            End SyncLock
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace

''' <summary>
''' The cables behind the stand-in ports: each port name leads to a device that takes the bytes
''' written and gives back the bytes it answers, or to Nothing when nothing is attached.
''' </summary>
Friend NotInheritable Class SerialCables
    Private Shared ReadOnly Devices As New Dictionary(Of String, Func(Of Byte(), Byte())) From {
        {"COM1", AddressOf New MotorJoyController().Answer},
        {"COM2", AddressOf New MotorJoyController().Answer},
        {"COM3", Nothing}}

    ''' <summary>
    ''' Connects a device to a port name, adding the port if it was not there.
    ''' </summary>
    Public Shared Sub Attach(ByVal name As String, ByVal device As Func(Of Byte(), Byte()))
        SyncLock Devices
            Devices(name) = device
        End SyncLock
    End Sub

    Public Shared Function Names() As String()
        SyncLock Devices
            Return Devices.Keys.OrderBy(Function(n) n).ToArray()
        End SyncLock
    End Function

    Public Shared Function Device(ByVal name As String) As Func(Of Byte(), Byte())
        SyncLock Devices
            Return Devices(name)
        End SyncLock
    End Function
End Class
