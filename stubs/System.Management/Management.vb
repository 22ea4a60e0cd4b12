' Stands for WMI's System.Management (Mono's throws NotImplementedException):
' only class Win32_SerialPort, built from this machine's serial ports.
Imports System.Collections.Generic
Imports System.IO
Imports System.IO.Ports
Imports System.Runtime.InteropServices

Namespace System.Management

    Public Class ManagementObject
        Private ReadOnly props As Dictionary(Of String, Object)

        Friend Sub New(values As Dictionary(Of String, Object))
            props = values
        End Sub

        Public Function GetPropertyValue(propertyName As String) As Object
            ' An unknown property name throws KeyNotFoundException from the dictionary here, not
            ' the ManagementException that WMI gives.
            Return props(propertyName)
        End Function
    End Class

    Public Class ManagementClass
        Private ReadOnly path As String

        Private Declare Function realpath Lib "libc" (name As String, resolved As IntPtr) As IntPtr
        Private Declare Sub free Lib "libc" (p As IntPtr)

        Public Sub New(path As String)
            Me.path = path
        End Sub

        ' One instance per serial port; Caption is the /dev/serial/by-id name of the
        ' same device followed by " (DeviceID)", or the port name without one.
        Public Function GetInstances() As List(Of ManagementObject)
            Dim list As New List(Of ManagementObject)
            ' Only the class path Win32_SerialPort yields instances here; any other path gives an
            ' empty list, where WMI would query that class.
            If path <> "Win32_SerialPort" Then Return list
            Dim byId As String() = {}
            If Directory.Exists("/dev/serial/by-id") Then byId = Directory.GetFiles("/dev/serial/by-id")
            For Each port In SerialPort.GetPortNames()
                Dim caption = port
                Dim dev = RealName(port)
                For Each link In byId
                    If dev IsNot Nothing AndAlso RealName(link) = dev Then
                        caption = System.IO.Path.GetFileName(link) & " (" & port & ")"
                        Exit For
                    End If
                Next
                list.Add(New ManagementObject(New Dictionary(Of String, Object) From {{"DeviceID", port}, {"Caption", caption}}))
            Next
            Return list
        End Function

        Private Shared Function RealName(name As String) As String
            Dim p = realpath(name, IntPtr.Zero)
            If p = IntPtr.Zero Then Return Nothing
            RealName = Marshal.PtrToStringAnsi(p)
            free(p)
        End Function
    End Class

End Namespace
