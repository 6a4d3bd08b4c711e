' Stand-in for the maker's RenleTro library: the FTDI USB serial driver and its byte stream. GetDeviceList
' lists the simulated reader of ThingMagic.vb (serial number "SIMREADER") as attached, then the FTDI
' devices (USB vendor 0403) under /sys/bus/usb/devices; a connection reaches only the simulated reader.
Imports System.IO
Imports RenleTro.Communications

Namespace Communications

    ''' <summary>
    ''' A byte stream to a device, opened at a baud rate; a reader connects through one.
    ''' </summary>
    Public MustInherit Class ByteStreamIO
        Protected Sub New(DeviceName As String, BaudRate As Integer)
            Me.DeviceName = DeviceName
            Me.BaudRate = BaudRate
        End Sub

        Public ReadOnly Property DeviceName As String
        Public ReadOnly Property BaudRate As Integer
    End Class

End Namespace

Namespace FTDI

    Public Class FTDI

        ''' <summary>
        ''' One FTDI device: ID is the USB vendor id in the upper 16 bits and the product id in the lower.
        ''' </summary>
        Public Class DeviceInfo
            Public Property ID As UInt32
            Public Property SerialNumber As String
        End Class

        Public Enum StatusCode
            FT_OK = 0
        End Enum

        Public Enum Data_Bits As Byte
            BITS_8 = 8
        End Enum

        Public Enum Parity As Byte
            NONE = 0
        End Enum

        Public Enum Stop_Bits As Byte
            STOP_BITS_1 = 0
        End Enum

    End Class

    Public Class FTDIUSBPort

        ''' <summary>
        ''' Lists the simulated reader (ID &H4030401), then the attached FTDI devices from /sys/bus/usb/devices.
        ''' </summary>
        Public Shared Function GetDeviceList(ByRef Devices As List(Of FTDI.DeviceInfo), ByRef Status As FTDI.StatusCode) As Boolean
            Devices = New List(Of FTDI.DeviceInfo) From {New FTDI.DeviceInfo With {.ID = &H4030401UI, .SerialNumber = RFID.ThingMagic.MercuryComm.SimulatedSerialNumber}}
            Status = FTDI.StatusCode.FT_OK
            If Not Directory.Exists("/sys/bus/usb/devices") Then Return True
            For Each Dev As String In Directory.GetDirectories("/sys/bus/usb/devices")
                Dim Read As Func(Of String, String) = Function(Name) If(File.Exists(Path.Combine(Dev, Name)), File.ReadAllText(Path.Combine(Dev, Name)).Trim(), "")
                If Read("idVendor") = "0403" Then
                    Devices.Add(New FTDI.DeviceInfo With {.ID = &H4030000UI Or Convert.ToUInt32(Read("idProduct"), 16), .SerialNumber = Read("serial")})
                End If
            Next
            Return True
        End Function

    End Class

    ''' <summary>
    ''' A serial connection to the FTDI device with the given USB serial number.
    ''' </summary>
    Public Class FTDIUSBConnection
        Inherits ByteStreamIO

        Public Sub New(SerialNumber As String, BaudRate As Integer, DataBits As FTDI.Data_Bits, Parity As FTDI.Parity, StopBits As FTDI.Stop_Bits)
            MyBase.New(SerialNumber, BaudRate)
        End Sub
    End Class

End Namespace
