' Drives an RFID reader from a worker loop that connects through a USB serial device or a URI,
' checks a license tied to that reader, pushes pending settings and runs one inventory per pass,
' reporting results through events. Property setters change fields and signal _runEvent, and the
' loop calls ApplyReaderSettings before the next inventory, so new settings reach the hardware
' only between read cycles. The stop event inherited from WorkerBase ends the loop, which then
' disconnects. The license key comes from an ODBC table in the config folder when it has a row for
' the reader's machine code, and from ReaderSettingsHolder otherwise.
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Imports System.Threading
Imports LogicNP.CryptoLicensing
Imports RenleTro.RFID.ThingMagic.C1G2

''' <summary>
''' Overrides RunReadLoop and ThreadName from WorkerBase and sets WorkerBase's StopEvent to end the
''' loop, both on shutdown and when the license is invalid.
''' </summary>
Public NotInheritable Class TagReader
    Inherits WorkerBase

#Region "Private Variables"

    ''' <summary>
    ''' The one RfidReader this instance uses; ConnectByUri and ConnectBySerial disconnect and reuse
    ''' it, or create a new one if it is Nothing.
    ''' </summary>
    Protected _reader As RfidReader
    ''' <summary>
    ''' Assigned from the reader only after a connect whose timeout, region and parameter calls all
    ''' succeed; DisplayName reads it through SerialNumber.
    ''' </summary>
    Protected _serialNumber As String
    Protected _portCode As Byte
    ''' <summary>
    ''' _license, _licenseData and _machineCode are rebuilt on each connect in ConnectToReader.
    ''' </summary>
    Private _license As TagReader.MachineLicense
    Private _licenseData As String
    Private _machineCode As String
    ''' <summary>
    ''' _connectionUri and _readerModel exclude each other through their property setters;
    ''' FindDevice can also write the USB device's serial number into _readerModel.
    ''' </summary>
    Protected _connectionUri As String
    Protected _readerModel As String

    Protected _protocol As ProtocolSetting

    ''' <summary>
    ''' Signalled by the IsReading, ReadPower and Protocol setters; the loop waits on it briefly
    ''' each pass, and ApplyReaderSettings resets it.
    ''' </summary>
    Protected _runEvent As ManualResetEvent

    Protected _isReading As Boolean
    Protected _readPower As Double
    Protected _antennaPort As Byte
    Protected _session As SessionSetting
    Protected _filter As FilterSetting
    ''' <summary>
    ''' Last value given to SetStatus, so StatusChanged is raised only on a transition.
    ''' </summary>
    Protected _currentStatus As TagReader.ReaderStatus
    Protected _keepAlive As Boolean
    ''' <summary>
    ''' Refreshed inside the IsConnected getter whenever the reader is connected; RunReadLoop reads
    ''' it to decide whether to raise ConnectionChanged.
    ''' </summary>
    Protected _wasConnected As Boolean

    Protected Const DefaultInterval As Integer = 250

    ''' <summary>
    ''' Both connect paths try these ports in order and report the first one that connects through
    ''' connectedPort.
    ''' </summary>
    Protected _antennaPorts As List(Of Integer)

#End Region

    ''' <summary>
    ''' The reader exists from the start, so ReadPower can be clamped to its range before the first
    ''' connect. A connect tries the reader's two antenna ports, Ant1 then Ant2.
    ''' </summary>
    Public Sub New()
        _reader = New RfidReader()
        _runEvent = New ManualResetEvent(False)
        _antennaPorts = New List(Of Integer) From {1, 2}
    End Sub

#Region "Events"

    Public Event LicenseValidated As LicenseValidatedHandler

    Public Event ConnectionChanged As ConnectionChangedHandler

    Public Event TagsRead As TagsReadHandler

    Public Event StatusChanged As StatusChangedHandler

    Public Event ReadCycle As ReadCycleHandler

    Public Event ReaderFound As ReaderFoundHandler

#End Region

#Region "Properties"

    ''' <summary>
    ''' Setting a URI clears ReaderModel and setting a model clears the URI, so whichever was set
    ''' last decides the path ConnectToReader takes.
    ''' </summary>
    Public Property ConnectionUri As String
        Get
            Return _connectionUri
        End Get
        Set(value As String)
            _connectionUri = value
            _readerModel = Nothing
        End Set
    End Property

    Public ReadOnly Property SerialNumber As String
        Get
            Return _serialNumber
        End Get
    End Property

    Public Property ReaderModel As String
        Get
            Return _readerModel
        End Get
        Set(value As String)
            _readerModel = value
            _connectionUri = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Queries the reader's live state on each call and, as a side effect, refreshes _wasConnected;
    ''' if _reader is Nothing the result comes from a stored value.
    ''' </summary>
    Public ReadOnly Property IsConnected As Boolean
        Get
            If _reader IsNot Nothing Then
                If _reader.IsConnected Then
                    _wasConnected = ResourceBlob.ReadInt32(1612) <> 0
                End If
            End If
            If _reader IsNot Nothing Then
                Return _reader.IsConnected
            End If
            Return ResourceBlob.ReadInt32(1616) <> 0
        End Get
    End Property

    ''' <summary>
    ''' Only a real change signals _runEvent; ReadTags checks this flag every cycle to choose its
    ''' inventory state.
    ''' </summary>
    Public Property IsReading As Boolean
        Get
            Return _isReading
        End Get
        Set(value As Boolean)
            If _isReading <> value Then
                _isReading = value
                _runEvent.Set()
            End If
        End Set
    End Property

    Public Property ReadPower As Double
        Get
            Return _readPower
        End Get
        Set(value As Double)
            ' value is clamped in place before the comparison, so if MaxReadPower were 30, setting
            ' 40 stores 30, and setting 40 again changes nothing and signals nothing.
            ClampReadPower(value)
            If _readPower <> value Then
                _readPower = value
                _runEvent.Set()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ByRef so callers clamp their own variable; with a range of 5 to 30, 2 becomes 5, 40 becomes
    ''' 30 and 12 is left as it is.
    ''' </summary>
    Private Sub ClampReadPower(ByRef power As Double)
        'make sure the value is within the acceptable range
        If power < MinReadPower Then
            power = MinReadPower
            Return
        End If
        If power > MaxReadPower Then
            power = MaxReadPower
        End If
    End Sub

    Public ReadOnly Property MinReadPower As Double
        Get
            Return _reader.MinReadPower
        End Get
    End Property

    Public ReadOnly Property MaxReadPower As Double
        Get
            Return _reader.MaxReadPower
        End Get
    End Property

    Public Property Protocol As ProtocolSetting
        Get
            Return _protocol
        End Get
        Set(value As ProtocolSetting)
            If _protocol <> value Then
                _protocol = value
                _runEvent.Set()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike Protocol, the Session and Filter setters do not signal _runEvent, so a new value
    ''' reaches the reader only at the next ApplyReaderSettings that another change triggers.
    ''' </summary>
    Public Property Session As SessionSetting
        Get
            Return _session
        End Get
        Set(value As SessionSetting)
            _session = value
        End Set
    End Property

    Public Property Filter As FilterSetting
        Get
            Return _filter
        End Get
        Set(value As FilterSetting)
            _filter = value
        End Set
    End Property

    ''' <summary>
    ''' A value outside the two stored bounds is ignored without notice and the previous port is
    ''' kept.
    ''' </summary>
    Public Property AntennaPort As Byte
        Get
            Return _antennaPort
        End Get
        Set(value As Byte)
            If value >= ResourceBlob.ReadInt32(1620) Then
                If value <= ResourceBlob.ReadInt32(1624) Then
                    _antennaPort = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Joins ReaderModel and SerialNumber with a stored string; either part is Nothing until it is
    ''' set or a connect fills it.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get
            Return ReaderModel & BlobStrings.ReadString(3985) & SerialNumber
        End Get
    End Property

    Public Overrides ReadOnly Property ThreadName As String
        Get
            Return BlobStrings.ReadString(3988)
        End Get
    End Property

#End Region

#Region "Reader thread"

    ''' <summary>
    ''' Each pass either sees the stop event, reconnects when the reader is down, or applies pending
    ''' settings and runs one inventory. An exception in a pass is logged with its full text and the
    ''' loop goes on to the next pass, so one failing cycle does not end the thread.
    ''' </summary>
    Protected Overrides Sub RunReadLoop()
        Dim done As Boolean = ResourceBlob.ReadInt32(1628) <> 0
        Do
            Try
                ' The timed wait on the stop event also paces the loop, blocking for up to its
                ' timeout on every pass.
                If MyBase.StopEvent.WaitOne(ResourceBlob.ReadInt32(1632), ResourceBlob.ReadInt32(1636) <> 0) Then
                    done = ResourceBlob.ReadInt32(1640) <> 0
                Else
                    ' Both operands of And are evaluated, and the IsConnected call on the left
                    ' refreshes _wasConnected before it is read on the right.
                    If (If(IsConnected, 1, 0) = ResourceBlob.ReadInt32(1644)) And _wasConnected Then
                        RaiseEvent ConnectionChanged(IsConnected)
                    End If
                    If Not IsConnected Then
                        TryConnect()
                    Else
                        ' A short wait lets a setter's change be applied before this cycle's
                        ' inventory; because ApplyReaderSettings resets the event, settings are
                        ' not sent again on every pass.
                        If _runEvent.WaitOne(ResourceBlob.ReadInt32(1648), ResourceBlob.ReadInt32(1652) <> 0) Then
                            ApplyReaderSettings()
                        End If
                        ReadTags(CByte(ResourceBlob.ReadInt32(1656)), CUShort(ResourceBlob.ReadInt32(1660)))
                    End If
                End If
            Catch ex As Exception
                SetStatus(CType(ResourceBlob.ReadInt32(1664), TagReader.ReaderStatus))
                Dim level As Integer = ResourceBlob.ReadInt32(1668)
                Dim message As String = BlobStrings.ReadString(4009)
                Dim logArgs(ResourceBlob.ReadInt32(1672) - 1) As Object
                logArgs(ResourceBlob.ReadInt32(1676)) = ex.ToString()
                Logger.Log(CType(level, LogLevel), message, logArgs)
            End Try
        Loop Until done
        ' Reached only once done is set by the stop event, after which the reader is released and
        ' a final status is published.
        Disconnect()
        SetStatus(CType(ResourceBlob.ReadInt32(1680), TagReader.ReaderStatus))
    End Sub

    ''' <summary>
    ''' _currentStatus is assigned even when unchanged; the event fires only on a transition, so a
    ''' retry loop that sets the same status each pass notifies once.
    ''' </summary>
    Protected Sub SetStatus(ByVal status As TagReader.ReaderStatus)
        If _currentStatus <> status Then
            RaiseEvent StatusChanged(Me, status)
        End If
        _currentStatus = status
    End Sub

#End Region

#Region "Connection to reader"

    Private Sub TryConnect()
        Dim message As String = Nothing
        SetStatus(CType(ResourceBlob.ReadInt32(1684), TagReader.ReaderStatus))
        ' With a ConnectionUri set, ConnectToReader connects to it directly. Otherwise it is
        ' reached only after FindDevice succeeds. When no USB device is found, this pass sleeps
        ' and the loop tries again.
        If String.IsNullOrEmpty(_connectionUri) AndAlso Not FindDevice(_readerModel, message) Then
            Thread.Sleep(ResourceBlob.ReadInt32(1688))
            Return
        End If
        ConnectToReader()
    End Sub

    ''' <summary>
    ''' A model, meaning a USB serial, takes precedence over a URI. After connecting, the license is
    ''' checked, the reader is configured, and ConnectionChanged and ReaderFound are raised only if
    ''' the timeout, region and three parameter calls all return True.
    ''' </summary>
    Private Sub ConnectToReader()
        Dim errorMessage As String = Nothing
        Dim connectedPort As Integer = ResourceBlob.ReadInt32(1692)
        SetStatus(CType(ResourceBlob.ReadInt32(1696), TagReader.ReaderStatus))
        If Not String.IsNullOrEmpty(_readerModel) Then
            errorMessage = ConnectBySerial(_readerModel, connectedPort)
        ElseIf Not String.IsNullOrEmpty(_connectionUri) Then
            errorMessage = ConnectByUri(_connectionUri, connectedPort)
        Else
            errorMessage = BlobStrings.ReadString(4090)
        End If
        ' On failure the thread sleeps before returning, so the loop retries later instead of
        ' retrying at once.
        If Not String.IsNullOrEmpty(errorMessage) Then
            SetStatus(CType(ResourceBlob.ReadInt32(1700), TagReader.ReaderStatus))
            Thread.Sleep(ResourceBlob.ReadInt32(1704))
            Return
        End If

        Dim ok As Boolean = ResourceBlob.ReadInt32(1708) <> 0
        If _reader.IsConnected Then
            ' The license is bound to _readerModel and the serial the reader reports; on the URI
            ' path _readerModel is empty, because that path is taken only when no model is set.
            _license = New TagReader.MachineLicense(_readerModel, _reader.Serial)
            _license.ValidationKey = BlobStrings.ReadString(4151)
            _machineCode = _license.GetLocalMachineCodeAsString()
            ' A key found for this machine code in the lookup table takes precedence over the key
            ' held by ReaderSettingsHolder.
            If Not LookupLicenseKey(_machineCode, _licenseData) Then
                _licenseData = ReaderSettingsHolder.Instance.LicenseKey
            End If
            _license.LicenseCode = _licenseData
            ' With an invalid license, handlers get the machine code, and the stop event makes
            ' RunReadLoop finish after this pass.
            If _license.Status <> LicenseStatus.Valid Then
                RaiseEvent LicenseValidated(ResourceBlob.ReadInt32(1712) <> 0, _license.GetLocalMachineCodeAsString())
                MyBase.StopEvent.Set()
                ok = ResourceBlob.ReadInt32(1716) <> 0
            Else
                RaiseEvent LicenseValidated(ResourceBlob.ReadInt32(1720) <> 0, "")
                ok = ResourceBlob.ReadInt32(1724) <> 0
            End If

            If connectedPort <> ResourceBlob.ReadInt32(1728) Then
                _reader.ConfigurePort(ResourceBlob.ReadInt32(1732))
            End If

            ' ok is overwritten here, then each later step runs only if the one before returned
            ' True, so the first failure skips the rest.
            ok = _reader.SetCommandTimeout(CUShort(ResourceBlob.ReadInt32(1736)))
            If ok Then
                ok = _reader.SetRegion(CType(ResourceBlob.ReadInt32(1740), ReaderRegion))
            End If
            If ok Then
                ok = _reader.SetParameter(CType(ResourceBlob.ReadInt32(1744), ReaderParameter), CByte(ResourceBlob.ReadInt32(1748)))
            End If
            If ok Then
                ok = _reader.SetParameter(CType(ResourceBlob.ReadInt32(1752), ReaderParameter), CByte(ResourceBlob.ReadInt32(1756)))
            End If
            If ok Then
                ok = _reader.SetParameter(CType(ResourceBlob.ReadInt32(1760), ReaderParameter), CByte(ResourceBlob.ReadInt32(1764)))
            End If
            ' This parameter is set only for one reader family, and its result does not change ok.
            If ok And CInt(_reader.Info.Family) = ResourceBlob.ReadInt32(1768) Then
                _reader.SetParameter(CType(ResourceBlob.ReadInt32(1772), ReaderParameter), CByte(ResourceBlob.ReadInt32(1776)))
            End If

            If ok Then
                _serialNumber = _reader.Serial
                RaiseEvent ConnectionChanged(ResourceBlob.ReadInt32(1780) <> 0)
                RaiseEvent ReaderFound(Me, _reader.Info, _reader.Serial)
            ElseIf _reader.IsConnected Then
                _reader.Disconnect()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tries the ports in order and stops at the first that connects; if none does, or uri is
    ''' empty, connectedPort keeps its incoming value. Returns Nothing on success and a stored
    ''' message otherwise, raising ConnectionChanged in both cases.
    ''' </summary>
    Private Function ConnectByUri(ByVal uri As String, ByRef connectedPort As Integer) As String
        If _reader Is Nothing Then
            _reader = New RfidReader()
        Else
            _reader.Disconnect()
        End If

        Dim result As String
        If Not String.IsNullOrEmpty(uri) Then
            For Each port As Integer In _antennaPorts
                _reader.Connect(uri, port)
                If _reader.IsConnected Then
                    connectedPort = port
                    Exit For
                End If
            Next
        End If

        RaiseEvent ConnectionChanged(_reader.IsConnected)
        If Not _reader.IsConnected Then
            result = BlobStrings.ReadString(4313)
        Else
            result = Nothing
        End If
        Return result
    End Function

    ''' <summary>
    ''' Same port loop as ConnectByUri, but each attempt builds a new FtdiTransport for model with
    ''' fixed data bits, stop bits and parity.
    ''' </summary>
    Private Function ConnectBySerial(ByVal model As String, ByRef connectedPort As Integer) As String
        If _reader Is Nothing Then
            _reader = New RfidReader()
        Else
            _reader.Disconnect()
        End If

        Dim result As String
        Dim transport As FtdiTransport
        If Not String.IsNullOrEmpty(model) Then
            For Each port As Integer In _antennaPorts
                transport = New FtdiTransport(model, port, CType(ResourceBlob.ReadInt32(1784), FtdiDevice.DataBits), CType(ResourceBlob.ReadInt32(1788), FtdiDevice.StopBits), CType(ResourceBlob.ReadInt32(1792), FtdiDevice.Parity))
                _reader.Connect(transport)
                If _reader.IsConnected Then
                    connectedPort = port
                    Exit For
                End If
            Next
        End If

        RaiseEvent ConnectionChanged(_reader.IsConnected)
        If Not _reader.IsConnected Then
            result = BlobStrings.ReadString(4313)
        Else
            result = Nothing
        End If
        Return result
    End Function

    ''' <summary>
    ''' Raises ConnectionChanged on every call, even if the reader was already disconnected or is
    ''' Nothing.
    ''' </summary>
    Private Function Disconnect() As Integer
        If _reader IsNot Nothing Then
            If _reader.IsConnected Then
                _reader.Disconnect()
            End If
        End If
        RaiseEvent ConnectionChanged(ResourceBlob.ReadInt32(1796) <> 0)
        Return ResourceBlob.ReadInt32(1800)
    End Function

    ''' <summary>
    ''' The event is reset first, so a setter that signals while these calls run sets it again and
    ''' the next pass applies the newer values. Power is clamped again against the connected
    ''' reader's limits. CUShort rounds to the nearest integer and throws on a product outside 0 to
    ''' 65535, which RunReadLoop's catch would log.
    ''' </summary>
    Private Sub ApplyReaderSettings()
        _runEvent.Reset()
        ClampReadPower(_readPower)
        _reader.SetReadPower(CUShort(_readPower * ResourceBlob.ReadDouble(1804)))
        _reader.SetWritePower(CUShort(_readPower * ResourceBlob.ReadDouble(1812)))
        _reader.SetProtocols(_protocol, _protocol)
        ' Session and filter are cast with CByte, so their enum values must lie in 0 to 255 or an
        ' OverflowException is thrown.
        _reader.SetGen2Setting(CType(ResourceBlob.ReadInt32(1820), Gen2Setting), CByte(ResourceBlob.ReadInt32(1824)), Nothing, CByte(_session))
        _reader.SetGen2Setting(CType(ResourceBlob.ReadInt32(1828), Gen2Setting), CByte(ResourceBlob.ReadInt32(1832)), CByte(ResourceBlob.ReadInt32(1836)), Nothing)
        _reader.SetGen2Setting(CType(ResourceBlob.ReadInt32(1840), Gen2Setting), CByte(ResourceBlob.ReadInt32(1844)), CByte(ResourceBlob.ReadInt32(1848)), CByte(_filter))
        _reader.SetGen2Setting(CType(ResourceBlob.ReadInt32(1852), Gen2Setting), CByte(ResourceBlob.ReadInt32(1856)), Nothing, CByte(ResourceBlob.ReadInt32(1860)))
    End Sub

    ''' <summary>
    ''' Only one fixed device index is queried, so with several USB adapters attached just that
    ''' one is used. Its serial number is written into model, which ConnectToReader then
    ''' connects to.
    ''' </summary>
    Private Function FindDevice(ByRef model As String, ByRef message As String) As Boolean
        Dim found As Boolean = ResourceBlob.ReadInt32(1864) <> 0
        Dim status As FtdiDevice.FtStatus = CType(ResourceBlob.ReadInt32(1868), FtdiDevice.FtStatus)
        Dim deviceCount As UInteger = CUInt(ResourceBlob.ReadInt32(1872))
        ' GetDeviceCount reports failure through its return value, and status then holds the
        ' reason that goes into message.
        If FtdiManager.GetDeviceCount(deviceCount, status) Then
            Console.WriteLine(BlobStrings.ReadString(4348) & deviceCount.ToString())
            ' model is overwritten only when the device info for the fixed index is read; in every
            ' other branch it keeps the caller's value.
            If deviceCount = 0UL Then
                message = BlobStrings.ReadString(4397)
                Console.WriteLine(message)
                found = ResourceBlob.ReadInt32(1876) <> 0
            Else
                Dim node As FtdiDevice.DeviceInfoNode = Nothing
                If FtdiManager.GetDeviceInfo(CUInt(ResourceBlob.ReadInt32(1880)), node) Then
                    found = ResourceBlob.ReadInt32(1884) <> 0
                    model = node.SerialNumber
                    ' The device details go only to the console, not to Logger.
                    Console.WriteLine(BlobStrings.ReadString(4438) & String.Format(BlobStrings.ReadString(4453), node.Flags))
                    Console.WriteLine(BlobStrings.ReadString(4464) & node.Type.ToString())
                    Console.WriteLine(BlobStrings.ReadString(4477) & String.Format(BlobStrings.ReadString(4453), node.ID))
                    Console.WriteLine(BlobStrings.ReadString(4486) & String.Format(BlobStrings.ReadString(4453), node.LocId))
                    Console.WriteLine(BlobStrings.ReadString(4513) & node.SerialNumber)
                    Console.WriteLine(BlobStrings.ReadString(4544) & node.Description)
                    Console.WriteLine("")
                End If
            End If
        Else
            message = String.Format(BlobStrings.ReadString(4571), status.ToString())
            Console.WriteLine(message)
            found = ResourceBlob.ReadInt32(1888) <> 0
        End If
        Return found
    End Function

#End Region

#Region "Tag reading"

    ''' <summary>
    ''' Runs one inventory and drains the reader's tag buffer in batches until the remaining count
    ''' falls to a stored limit. It then keeps only tags whose EPC passes EpcValidator and raises
    ''' TagsRead with them. TagsRead is raised on every call, so after a failed read or an exception
    ''' handlers get an empty or partial list.
    ''' </summary>
    Private Sub ReadTags(ByVal wordCount As Byte, Optional ByVal timeout As UShort = 500)
        Dim tagCount As Byte
        Dim allTags As List(Of RfidTag) = New List(Of RfidTag)()
        Dim batch As List(Of RfidTag) = New List(Of RfidTag)()
        Dim ok As Boolean = ResourceBlob.ReadInt32(1892) <> 0
        Dim remaining As Integer = ResourceBlob.ReadInt32(1896)
        ' A Static local in an instance method keeps its value between calls on this instance, so
        ' each cycle's state depends on the previous one.
        Static inventoryState As ReadState = CType(ResourceBlob.ReadInt32(1908), ReadState)

        ' While not reading, the state goes back to a stored start value, so the next reading run
        ' begins from it. While reading, TargetA and TargetAB move to one stored state, TargetB to
        ' another, and any other state stays as it is.
        If Not IsReading Then
            inventoryState = CType(ResourceBlob.ReadInt32(1920), ReadState)
        Else
            Select Case inventoryState
                Case ReadState.TargetA, ReadState.TargetAB
                    inventoryState = CType(ResourceBlob.ReadInt32(1924), ReadState)
                Case ReadState.TargetB
                    inventoryState = CType(ResourceBlob.ReadInt32(1928), ReadState)
            End Select
        End If

        Try
            ok = _reader.PrepareRead()
            ok = _reader.Inventory(inventoryState, CType(ResourceBlob.ReadInt32(1932), MemoryBank), CUInt(ResourceBlob.ReadInt32(1936)), wordCount, tagCount, timeout)
            ' The buffer is read only when the inventory reports more tags than a stored count.
            If tagCount > ResourceBlob.ReadInt32(1940) Then
                ' Do...Loop While runs the body at least once, and ok holds only the result of the
                ' last call made.
                Do
                    ok = _reader.GetTagBuffer(CType(ResourceBlob.ReadInt32(1944), TagMetadata), batch)
                    ok = _reader.GetRemainingCount(remaining)
                    allTags.AddRange(batch)
                Loop While remaining > ResourceBlob.ReadInt32(1948)
            End If
            ' Status is reported only when ok is False and the reader also has a nonzero
            ' LastError.
            If Not ok Then
                If _reader.LastError <> 0 Then
                    RaiseEvent StatusChanged(Me, CType(ResourceBlob.ReadInt32(1952), TagReader.ReaderStatus))
                End If
            End If
        Catch ex As Exception
            Dim level As Integer = ResourceBlob.ReadInt32(1956)
            Dim message As String = BlobStrings.ReadString(4658)
            Dim logArgs(ResourceBlob.ReadInt32(1960) - 1) As Object
            logArgs(ResourceBlob.ReadInt32(1964)) = ex.ToString()
            Logger.Log(CType(level, LogLevel), message, logArgs)
            RaiseEvent StatusChanged(Me, CType(ResourceBlob.ReadInt32(1968), TagReader.ReaderStatus))
        End Try

        ' batch is reused for the filtered result; AddRange copied its references into allTags, so
        ' clearing batch leaves allTags intact.
        batch.Clear()
        For Each tag As RfidTag In allTags
            If EpcValidator.IsValid(tag.Epc) Then
                batch.Add(tag)
            End If
        Next

        RaiseEvent TagsRead(Me, batch)
    End Sub

#End Region

#Region "Licensing"

    ''' <summary>
    ''' Probes a URI with a throwaway reader, leaving this instance's _reader alone, and connects
    ''' without a port, unlike ConnectByUri. Any exception gives a stored result instead of
    ''' propagating.
    ''' </summary>
    Public Shared Function CanConnect(ByVal uri As String) As Boolean
        Dim result As Boolean = ResourceBlob.ReadInt32(2008) <> 0
        Dim reader As RfidReader = New RfidReader()
        Try
            reader.Connect(uri)
            result = reader.IsConnected
            reader.Disconnect()
            reader = Nothing
        Catch ex As Exception
            result = ResourceBlob.ReadInt32(2012) <> 0
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Fills a DataTable with the whole table over ODBC and scans it for the first row whose column
    ''' matches machineCode. licenseKey is written only on a match, so otherwise the caller's value
    ''' is kept. If the table file is missing, no query runs. An exception shows a modal message
    ''' box, which blocks the calling thread until it is dismissed, and is then logged.
    ''' </summary>
    Public Function LookupLicenseKey(ByVal machineCode As String, ByRef licenseKey As String) As Boolean
        Dim found As Boolean = ResourceBlob.ReadInt32(2016) <> 0
        Dim configFolder As String = ConfigPathResolver.ResolveConfigDirectory()
        Dim tableName As String = BlobStrings.ReadString(4767)
        Dim key As String = ""
        Dim connectionString As String
        Dim connection As OdbcConnection
        Dim table As DataTable
        Try
            If File.Exists(Path.Combine(configFolder, tableName)) Then
                connectionString = BlobStrings.ReadString(4802) & configFolder & BlobStrings.ReadString(4903)
                connection = New OdbcConnection(connectionString)
                Dim adapter As OdbcDataAdapter = New OdbcDataAdapter(BlobStrings.ReadString(5000) & tableName & BlobStrings.ReadString(5031), connection)
                table = New DataTable()
                ' If the connection is closed, Fill opens it for the query and closes it again
                ' afterwards.
                adapter.Fill(table)
                For Each row As DataRow In table.Rows
                    ' The third argument is String.Compare's ignoreCase flag, taken from a stored
                    ' value, as are both column indexes.
                    If String.Compare(CStr(row(ResourceBlob.ReadInt32(2020))), machineCode, ResourceBlob.ReadInt32(2024) <> 0) = 0 Then
                        key = CStr(row(ResourceBlob.ReadInt32(2028)))
                        licenseKey = key
                        found = ResourceBlob.ReadInt32(2032) <> 0
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(BlobStrings.ReadString(5034) & ex.Message, CType(ResourceBlob.ReadInt32(2036), MsgBoxStyle))
            Dim level As Integer = ResourceBlob.ReadInt32(2040)
            Dim message As String = BlobStrings.ReadString(5047)
            Dim logArgs(ResourceBlob.ReadInt32(2044) - 1) As Object
            logArgs(ResourceBlob.ReadInt32(2048)) = ex.ToString()
            Logger.Log(CType(level, LogLevel), message, logArgs)
            found = ResourceBlob.ReadInt32(2052) <> 0
        End Try
        Return found
    End Function

#End Region

#Region "Nested types"

    ''' <summary>
    ''' Pairs a RegionCode with an optional value. ToString gives the region name, for example
    ''' "Region3", and appends a stored string and CStr(Value) only when Value is set, so Value must
    ''' be convertible to String.
    ''' </summary>
    Public NotInheritable Class ItemHolder
        Public Region As TagReader.RegionCode
        Public Value As Object

        Public Sub New(ByVal regionCode As TagReader.RegionCode)
            Me.New(regionCode, Nothing)
        End Sub

        Public Sub New(ByVal regionCode As TagReader.RegionCode, ByVal itemValue As Object)
            Me.Region = regionCode
            Me.Value = itemValue
        End Sub

        Public Overrides Function ToString() As String
            Dim text As String = Region.ToString()
            If Value IsNot Nothing Then
                text = text & BlobStrings.ReadString(5424) & CStr(Value)
            End If
            Return text
        End Function
    End Class

    ''' <summary>
    ''' Builds the license machine code from the model and serial given at construction, formatted
    ''' with a stored pattern and UTF-8 encoded, so the code follows the reader it was built for.
    ''' </summary>
    Public NotInheritable Class MachineLicense
        Inherits CryptoLicense

        Private _model As String
        Private _serial As String

        Public Sub New(ByVal model As String, ByVal serial As String)
            _model = model
            _serial = serial
        End Sub

        Public Overrides Function GetLocalMachineCode() As Byte()
            Dim code As Byte() = Nothing
            Dim text As String = String.Format(BlobStrings.ReadString(5429), _serial, _model)
            ' Returns Nothing when the formatted text is only whitespace.
            If Not String.IsNullOrWhiteSpace(text) Then
                code = Encoding.UTF8.GetBytes(text)
            End If
            Return code
        End Function
    End Class

    Friend NotInheritable Class LicenseConstants
        Friend Const ValidationKey As String = "YOUR_CRYPTOLICENSING_VALIDATION_KEY"
    End Class

    Public Enum RegionCode As Integer
        Region0 = 0
        Region1 = 1
        Region2 = 2
        Region3 = 3
        Region4 = 4
        Region5 = 5
        Region6 = 6
        Region7 = 7
        Region8 = 8
        Region9 = 9
        Region10 = 10
        Region11 = 11
        Region12 = 12
        Region13 = 13
        Region14 = 14
        Region15 = 15
        Region16 = 16
        Region17 = 17
        Region18 = 18
        Region19 = 19
    End Enum

    Public Enum ReaderStatus As Integer
        Disconnected = 0
        Connecting = 1
        Connected = 2
        Reading = 3
        Stopped = 4
        [Error] = 5
        Reconnecting = 6
        Unsupported = 7
        Timeout = 8
        Closing = 9
        Closed = 10
    End Enum

    ''' <summary>
    ''' StatusChanged, ReaderFound, ReadCycle and TagsRead pass the TagReader as sender, while
    ''' ConnectionChanged and LicenseValidated pass only their values.
    ''' </summary>
    Public Delegate Sub StatusChangedHandler(ByVal sender As TagReader, ByVal Status As TagReader.ReaderStatus)

    Public Delegate Sub ConnectionChangedHandler(ByVal IsConnected As Boolean)

    Public Delegate Sub ReaderFoundHandler(ByVal sender As TagReader, ByVal ReaderInfo As ReaderInformation, ByVal ReaderSerialNumber As String)

    Public Delegate Sub LicenseValidatedHandler(ByVal IsValid As Boolean, ByVal ErrorMsg As String)

    Public Delegate Sub ReadCycleHandler(ByVal sender As TagReader)

    ''' <summary>
    ''' ReadTags creates a new list on each call, so a handler can keep TagList after the event
    ''' returns.
    ''' </summary>
    Public Delegate Sub TagsReadHandler(ByVal sender As TagReader, ByVal TagList As List(Of RfidTag))

#End Region

End Class
