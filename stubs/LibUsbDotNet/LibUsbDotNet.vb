' Stand-in for the LibUsbDotNet package, which the NuGet registry here does not serve. It holds only the
' members that Form1 calls, and hands each of them on to libusb-1.0 (libusb-1.0.so.0).
Namespace Main
    ''' <summary>Names the device to open by its vendor and product id.</summary>
    Public Class UsbDeviceFinder
        Public ReadOnly Vid As Integer
        Public ReadOnly Pid As Integer

        Public Sub New(vid As Integer, pid As Integer)
            Me.Vid = vid
            Me.Pid = pid
        End Sub
    End Class

    ''' <summary>The setup stage of a control transfer.</summary>
    Public Structure UsbSetupPacket
        Public RequestType As Byte
        Public Request As Byte
        Public Value As Short
        Public Index As Short
        Public Length As Short

        Public Sub New(requestType As Byte, request As Byte, value As Short, index As Short, length As Short)
            Me.RequestType = requestType
            Me.Request = request
            Me.Value = value
            Me.Index = index
            Me.Length = length
        End Sub
    End Structure

    Public Enum ReadEndpointID As Byte
        Ep01 = &H81
    End Enum

    ''' <summary>None on success; any other value is libusb's own error number.</summary>
    Public Enum ErrorCode
        None = 0
    End Enum
End Namespace

Friend Module LibUsb
    ' Every call works in libusb's default context, which counts its inits and exits.
    Friend Declare Function libusb_init Lib "libusb-1.0.so.0" (ByVal context As IntPtr) As Integer
    Friend Declare Sub libusb_exit Lib "libusb-1.0.so.0" (ByVal context As IntPtr)
    Friend Declare Function libusb_open_device_with_vid_pid Lib "libusb-1.0.so.0" (ByVal context As IntPtr, ByVal vendorId As UShort, ByVal productId As UShort) As IntPtr
    Friend Declare Function libusb_claim_interface Lib "libusb-1.0.so.0" (ByVal handle As IntPtr, ByVal interfaceNumber As Integer) As Integer
    Friend Declare Function libusb_release_interface Lib "libusb-1.0.so.0" (ByVal handle As IntPtr, ByVal interfaceNumber As Integer) As Integer
    Friend Declare Sub libusb_close Lib "libusb-1.0.so.0" (ByVal handle As IntPtr)
    Friend Declare Function libusb_control_transfer Lib "libusb-1.0.so.0" (ByVal handle As IntPtr, ByVal requestType As Byte, ByVal request As Byte, ByVal value As UShort, ByVal index As UShort, ByVal data As Byte(), ByVal length As UShort, ByVal timeout As UInteger) As Integer
    Friend Declare Function libusb_interrupt_transfer Lib "libusb-1.0.so.0" (ByVal handle As IntPtr, ByVal endpoint As Byte, ByVal data As Byte(), ByVal length As Integer, ByRef transferred As Integer, ByVal timeout As UInteger) As Integer
End Module

''' <summary>An open device with its interface 0 claimed.</summary>
Public Class UsbDevice
    Private handle As IntPtr

    Private Sub New(handle As IntPtr)
        Me.handle = handle
    End Sub

    ''' <summary>Nothing when no such device is there or libusb cannot start.</summary>
    Public Shared Function OpenUsbDevice(finder As Main.UsbDeviceFinder) As UsbDevice
        If libusb_init(IntPtr.Zero) < 0 Then Return Nothing
        Dim handle = libusb_open_device_with_vid_pid(IntPtr.Zero, finder.Vid, finder.Pid)
        If handle = IntPtr.Zero Then
            libusb_exit(IntPtr.Zero)
            Return Nothing
        End If
        libusb_claim_interface(handle, 0)
        Return New UsbDevice(handle)
    End Function

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return handle <> IntPtr.Zero
        End Get
    End Property

    ''' <summary>Sends the packet with the given buffer and length; False when libusb reports an error.</summary>
    Public Function ControlTransfer(ByRef setupPacket As Main.UsbSetupPacket, buffer As Byte(), bufferLength As Integer, ByRef lengthTransferred As Integer) As Boolean
        Dim result = libusb_control_transfer(handle, setupPacket.RequestType, setupPacket.Request, CUShort(setupPacket.Value And &HFFFF), CUShort(setupPacket.Index And &HFFFF), buffer, bufferLength, 1000)
        lengthTransferred = Math.Max(result, 0)
        Return result >= 0
    End Function

    Public Function OpenEndpointReader(endpoint As Main.ReadEndpointID) As UsbEndpointReader
        Return New UsbEndpointReader(handle, endpoint)
    End Function

    Public Sub Close()
        libusb_release_interface(handle, 0)
        libusb_close(handle)
        handle = IntPtr.Zero
    End Sub

    ''' <summary>Ends the use of libusb that the matching open began.</summary>
    Public Shared Sub [Exit]()
        libusb_exit(IntPtr.Zero)
    End Sub
End Class

''' <summary>Reads interrupt transfers from one endpoint of an open device.</summary>
Public Class UsbEndpointReader
    Private ReadOnly handle As IntPtr
    Private ReadOnly endpoint As Byte

    Friend Sub New(handle As IntPtr, endpoint As Byte)
        Me.handle = handle
        Me.endpoint = endpoint
    End Sub

    ''' <summary>Waits at most timeout ms; transferLength is what arrived, 0 on a timeout.</summary>
    Public Function Read(buffer As Byte(), timeout As Integer, ByRef transferLength As Integer) As Main.ErrorCode
        transferLength = 0
        Return libusb_interrupt_transfer(handle, endpoint, buffer, buffer.Length, transferLength, timeout)
    End Function
End Class
