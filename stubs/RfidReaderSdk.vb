' Stand-in for the USB RFID reader SDK (namespace RenleTro.RFID.ThingMagic.C1G2). The reader is a
' USB device that this machine lacks, so this is no simulator: no device is ever found, a connect
' leaves the reader disconnected, and configuration and inventory calls report failure and give no
' tags. It holds only the members the program calls.
Namespace RenleTro.RFID.ThingMagic.C1G2

    Public Enum ProtocolSetting
        None = 0
    End Enum

    Public Enum SessionSetting
        S0 = 0
    End Enum

    Public Enum FilterSetting
        None = 0
    End Enum

    Public Enum ReaderRegion
        None = 0
    End Enum

    Public Enum ReaderParameter
        None = 0
    End Enum

    Public Enum Gen2Setting
        None = 0
    End Enum

    Public Enum ReadState
        TargetA = 0
        TargetB = 1
        TargetAB = 2
    End Enum

    Public Enum MemoryBank
        Epc = 1
    End Enum

    Public Enum TagMetadata
        None = 0
    End Enum

    Public Class ReaderInformation
        Public Property Family As Integer
        Public Property ReaderModel As String
    End Class

    Public Class RfidTag
        Public Property Epc As String
        Public Property Rssi As Integer
        Public Property AntennaName As String
        Public Property Protocol As ProtocolSetting?
        Public Property Reader As Object
    End Class

    Public MustInherit Class ReaderTransport
    End Class

    Public Class FtdiTransport
        Inherits ReaderTransport

        Public Sub New(ByVal serialNumber As String, ByVal port As Integer, ByVal dataBits As FtdiDevice.DataBits, ByVal stopBits As FtdiDevice.StopBits, ByVal parity As FtdiDevice.Parity)
        End Sub
    End Class

    Public NotInheritable Class FtdiDevice

        Public Enum DataBits
            Eight = 8
        End Enum

        Public Enum StopBits
            One = 0
        End Enum

        Public Enum Parity
            None = 0
        End Enum

        Public Enum FtStatus
            Ok = 0
        End Enum

        Public Class DeviceInfoNode
            Public Property SerialNumber As String
            Public Property Flags As UInteger
            Public Property Type As UInteger
            Public Property ID As UInteger
            Public Property LocId As UInteger
            Public Property Description As String
        End Class

    End Class

    ''' <summary>
    ''' No USB adapter is attached here: the count is zero and no device's details can be read.
    ''' </summary>
    Public NotInheritable Class FtdiManager

        Public Shared Function GetDeviceCount(ByRef count As UInteger, ByRef status As FtdiDevice.FtStatus) As Boolean
            count = 0
            status = FtdiDevice.FtStatus.Ok
            Return True
        End Function

        Public Shared Function GetDeviceInfo(ByVal index As UInteger, ByRef node As FtdiDevice.DeviceInfoNode) As Boolean
            node = Nothing
            Return False
        End Function

    End Class

    ''' <summary>
    ''' A reader that never connects. Every call fails for want of a device, so LastError always
    ''' names that.
    ''' </summary>
    Public Class RfidReader

        Private Const NoDevice As Integer = 1

        Public ReadOnly Property IsConnected As Boolean = False

        Public ReadOnly Property Serial As String = Nothing

        Public ReadOnly Property Info As ReaderInformation = Nothing

        ''' <summary>
        ''' The stand-in reader's power range in dBm.
        ''' </summary>
        Public ReadOnly Property MinReadPower As Double = 5.0

        Public ReadOnly Property MaxReadPower As Double = 27.0

        Public ReadOnly Property LastError As Integer = NoDevice

        Public Sub Connect(ByVal uri As String)
        End Sub

        Public Sub Connect(ByVal uri As String, ByVal port As Integer)
        End Sub

        Public Sub Connect(ByVal transport As ReaderTransport)
        End Sub

        Public Sub Disconnect()
        End Sub

        Public Function ConfigurePort(ByVal port As Integer) As Boolean
            Return False
        End Function

        Public Function SetCommandTimeout(ByVal timeoutMs As UShort) As Boolean
            Return False
        End Function

        Public Function SetRegion(ByVal region As ReaderRegion) As Boolean
            Return False
        End Function

        Public Function SetParameter(ByVal parameter As ReaderParameter, ByVal value As Byte) As Boolean
            Return False
        End Function

        Public Function SetReadPower(ByVal power As UShort) As Boolean
            Return False
        End Function

        Public Function SetWritePower(ByVal power As UShort) As Boolean
            Return False
        End Function

        Public Function SetProtocols(ByVal readProtocol As ProtocolSetting, ByVal writeProtocol As ProtocolSetting) As Boolean
            Return False
        End Function

        Public Function SetGen2Setting(ByVal setting As Gen2Setting, ByVal index As Byte, ByVal first As Byte?, ByVal second As Byte?) As Boolean
            Return False
        End Function

        Public Function PrepareRead() As Boolean
            Return False
        End Function

        Public Function Inventory(ByVal state As ReadState, ByVal bank As MemoryBank, ByVal address As UInteger, ByVal wordCount As Byte, ByRef tagCount As Byte, ByVal timeoutMs As UShort) As Boolean
            tagCount = 0
            Return False
        End Function

        Public Function GetTagBuffer(ByVal metadata As TagMetadata, ByVal tags As List(Of RfidTag)) As Boolean
            tags.Clear()
            Return False
        End Function

        Public Function GetRemainingCount(ByRef remaining As Integer) As Boolean
            remaining = 0
            Return False
        End Function

    End Class

End Namespace
