' Hosts the settings and status window for an RFID tag reader and turns accepted tag reads into
' keystrokes sent to whichever window has focus. OnLoad copies the shared settings singleton into
' the controls and validator, builds the tag cache, tray controller and logger, and then calls
' StartReader, which creates a fresh TagReader and wires its four events back into this form.
' Reader events can arrive off the UI thread, so they are re-posted with BeginInvoke before any
' control is touched. ProcessTags filters reads by signal strength and by how often each EPC has
' been seen, types the tag, and prepends a line to the list. Changing settings needs the stored
' password and stops the reader until save or cancel restarts it, and closing the form may need
' the same password.
Partial Class ReaderConfigForm

    ''' <summary>
    ''' Returns the handle of the window that has keyboard focus. IsWindowActive compares it with
    ''' this form's handle so that keystrokes are not typed into this form itself.
    ''' </summary>
    Private Declare Function GetForegroundWindow Lib "user32.dll" () As IntPtr

    ''' <summary>
    ''' Holds a range rule for each numeric textbox. The RFID power rule starts with a range read
    ''' from the resource blob and is replaced by the device's own range once the reader connects.
    ''' </summary>
    Private _validator As NumericValidator
    Private _tray As TrayController
    ''' <summary>
    ''' Replaced with a new instance on every StartReader call. Its event handlers are detached only
    ''' in StopReader.
    ''' </summary>
    Private _reader As TagReader
    ''' <summary>
    ''' Counts repeat sightings of each EPC within a timeout. That timeout is TagTimeout multiplied
    ''' by a factor read from the blob, and it is set here at load and again on save.
    ''' </summary>
    Private _tagCache As PageCache

    ''' <summary>
    ''' Resolved once per process from a special-folder value read from the blob. Shared field
    ''' initializers run in textual order, so this field must stay above _shortcutPath.
    ''' </summary>
    Private Shared ReadOnly _startupFolder As String = Environment.GetFolderPath(CType(ResourceBlob.ReadInt32(1608), Environment.SpecialFolder))
    Private Const ShortcutFileName As String = "CabineTRACKWedge.lnk"
    ''' <summary>
    ''' Plain concatenation adds no path separator, so the blob string has to carry everything that
    ''' follows the folder path.
    ''' </summary>
    Private Shared ReadOnly _shortcutPath As String = _startupFolder & BlobStrings.ReadString(3942)

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Try
            _validator = New NumericValidator()
            ' Provisional range for the power box. Reader_ConnectionChanged removes this rule and
            ' re-adds it with the connected device's MinReadPower and MaxReadPower.
            _validator.AddDoubleControl(txtRFIDPower, ReaderSettingsHolder.Instance.RfidPower, ResourceBlob.ReadDouble(280), ResourceBlob.ReadDouble(288), ResourceBlob.ReadInt32(296), ResourceBlob.ReadInt32(300) <> 0, ResourceBlob.ReadInt32(304) <> 0)
            _validator.AddIntegerControl(txtTagTimeout, ReaderSettingsHolder.Instance.TagTimeout, ResourceBlob.ReadInt32(308), ResourceBlob.ReadInt32(312), ResourceBlob.ReadInt32(316) <> 0, ResourceBlob.ReadInt32(320) <> 0)
            _validator.AddIntegerControl(txtRxSensitivity, ReaderSettingsHolder.Instance.RxSensitivity, ResourceBlob.ReadInt32(324), ResourceBlob.ReadInt32(328), ResourceBlob.ReadInt32(332) <> 0, ResourceBlob.ReadInt32(336) <> 0)
            cbUseAnt1.Checked = ReaderSettingsHolder.Instance.UseAnt1
            cbUseAnt2.Checked = ReaderSettingsHolder.Instance.UseAnt2
            ' Setting Checked raises cbStartLogin_CheckedChanged whenever the value differs from
            ' the designer default, so loading can save settings and create or delete the startup
            ' shortcut.
            cbStartLogin.Checked = ReaderSettingsHolder.Instance.StartAtLogin
            ' Uses the same blob factor as btnSaveConfig_Click, so the cache timeout scales with
            ' the saved TagTimeout in both places.
            _tagCache = New PageCache(ReaderSettingsHolder.Instance.TagTimeout * ResourceBlob.ReadInt32(340))
            tsslVersion.Text = String.Format(BlobStrings.ReadString(542), My.Application.Info.Version.ToString())
            ' Wrapped in its own Try, so a bad saved bounds value is logged and does not stop the
            ' tray, logger and reader setup that follow.
            RestoreWindowLocation()
            _tray = New TrayController()
            _tray.AttachForm(Me)
            Logger.Initialize()
            ' The logging filter level is chosen by the DebugLogging setting. Both candidate
            ' levels come from the blob.
            If ReaderSettingsHolder.Instance.DebugLogging Then
                Logger.SetFilter(New LevelFilter(CType(ResourceBlob.ReadInt32(344), LogLevel)))
            Else
                Logger.SetFilter(New LevelFilter(CType(ResourceBlob.ReadInt32(348), LogLevel)))
            End If
            Logger.Log(CType(ResourceBlob.ReadInt32(352), LogLevel), BlobStrings.ReadString(567), New Object() {If(ReaderSettingsHolder.Instance.DebugLogging, BlobStrings.ReadString(623), BlobStrings.ReadString(606))})
            Logger.Log(CType(ResourceBlob.ReadInt32(364), LogLevel), BlobStrings.ReadString(638), New Object() {My.Application.Info.ProductName, My.Application.Info.Version.ToString()})
            ' Runs last because reader events use _validator, _tagCache and the status label, and
            ' all of these must exist before the first event fires.
            StartReader()
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(380), LogLevel), BlobStrings.ReadString(685), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    ''' <summary>
    ''' Drops the previous reader reference without stopping it or detaching its handlers. Callers
    ''' that need a clean switch call StopReader first, as the settings and license paths do.
    ''' </summary>
    Private Sub StartReader()
        Try
            If _reader IsNot Nothing Then
                _reader = Nothing
            End If
            _reader = New TagReader()
            ' Power is assigned before Start so the first read session already uses the saved
            ' value.
            _reader.ReadPower = ReaderSettingsHolder.Instance.RfidPower
            ' Handlers are attached before Start so a connection or license event raised during
            ' startup still reaches this form.
            AddHandler _reader.ConnectionChanged, AddressOf Reader_ConnectionChanged
            AddHandler _reader.StatusChanged, AddressOf Reader_StatusChanged
            AddHandler _reader.TagsRead, AddressOf Reader_TagsRead
            AddHandler _reader.LicenseValidated, AddressOf Reader_LicenseValidated
            _reader.Start()
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(404), LogLevel), BlobStrings.ReadString(773), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    ''' <summary>
    ''' Stops the reader worker with a blob-defined timeout argument, waits a blob-defined interval,
    ''' and then detaches all four handlers so later events from the stopped reader are ignored. A
    ''' Nothing _reader throws here, and the Catch logs it.
    ''' </summary>
    Private Sub StopReader()
        Try
            WorkerBase.StopWorkers(ResourceBlob.ReadInt32(428), New WorkerBase() {_reader})
            Threading.Thread.Sleep(ResourceBlob.ReadInt32(440))
            RemoveHandler _reader.ConnectionChanged, AddressOf Reader_ConnectionChanged
            RemoveHandler _reader.StatusChanged, AddressOf Reader_StatusChanged
            RemoveHandler _reader.TagsRead, AddressOf Reader_TagsRead
            RemoveHandler _reader.LicenseValidated, AddressOf Reader_LicenseValidated
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(444), LogLevel), BlobStrings.ReadString(870), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    ''' <summary>
    ''' Both flags start from the low byte of blob values. The CloseReason groups below overwrite
    ''' askPassword, and any other reason keeps the initial value.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        Dim cancelClose As Boolean = (ResourceBlob.ReadInt32(468) And &HFF) <> 0
        Dim askPassword As Boolean = (ResourceBlob.ReadInt32(472) And &HFF) <> 0
        Select Case e.CloseReason
            Case CloseReason.None, CloseReason.MdiFormClosing, CloseReason.UserClosing, CloseReason.FormOwnerClosing, CloseReason.ApplicationExitCall
                askPassword = (ResourceBlob.ReadInt32(476) And &HFF) <> 0
            Case CloseReason.WindowsShutDown, CloseReason.TaskManagerClosing
                askPassword = (ResourceBlob.ReadInt32(480) And &HFF) <> 0
        End Select
        If askPassword Then
            Dim confirmed As Boolean
            Dim dialogCancelled As Boolean = ResourceBlob.ReadInt32(484) <> 0
            ' ConfirmClose reports a cancelled dialog through the ByRef flag, so a cancel can be
            ' told apart from a wrong password.
            confirmed = ConfirmClose(ReaderSettingsHolder.Instance.Password, dialogCancelled)
            ' The close is cancelled when the dialog was dismissed, or when the confirmation
            ' result, taken as 0 or 1, equals a blob value.
            cancelClose = dialogCancelled Or (If(confirmed, 1, 0) = ResourceBlob.ReadInt32(488))
        End If
        ' When the close goes ahead, the reader is stopped before bounds and window state are
        ' saved, so the next OnLoad can restore them through RestoreWindowLocation.
        If Not cancelClose Then
            StopReader()
            ReaderSettingsHolder.Instance.WindowBounds = Me.Bounds
            ReaderSettingsHolder.Instance.WindowState = Me.WindowState
            ReaderSettingsHolder.Instance.Save()
            Return
        End If
        ' Reached only when the close is being cancelled. The blob value decides what is assigned
        ' to e.Cancel.
        e.Cancel = ResourceBlob.ReadInt32(492) <> 0
    End Sub

    ''' <summary>
    ''' Compares the entered password with the one held in the settings singleton. On a match,
    ''' confirmed takes a blob value. On a mismatch, a message box is shown and confirmed keeps its
    ''' initial blob value. Any other dialog result sets dialogCancelled.
    ''' </summary>
    Protected Function ConfirmClose(password As String, Optional ByRef dialogCancelled As Boolean = False) As Boolean
        Dim confirmed As Boolean = ResourceBlob.ReadInt32(496) <> 0
        Using passwordDialog As New PasswordForm()
            If passwordDialog.ShowDialog() = CType(ResourceBlob.ReadInt32(500), DialogResult) Then
                If passwordDialog.Password = ReaderSettingsHolder.Instance.Password Then
                    confirmed = ResourceBlob.ReadInt32(508) <> 0
                Else
                    MessageBox.Show(BlobStrings.ReadString(969), BlobStrings.ReadString(1004), CType(ResourceBlob.ReadInt32(512), MessageBoxButtons), CType(ResourceBlob.ReadInt32(516), MessageBoxIcon))
                End If
            Else
                dialogCancelled = ResourceBlob.ReadInt32(520) <> 0
            End If
        End Using
        Return confirmed
    End Function

    ''' <summary>
    ''' Empty bounds leave the designer's size and position in place, for example on the first run.
    ''' The saved WindowState is applied either way.
    ''' </summary>
    Protected Sub RestoreWindowLocation()
        Try
            If Not ReaderSettingsHolder.Instance.WindowBounds.IsEmpty Then
                Me.Location = ReaderSettingsHolder.Instance.WindowBounds.Location
                Me.Width = ReaderSettingsHolder.Instance.WindowBounds.Width
                Me.Height = ReaderSettingsHolder.Instance.WindowBounds.Height
            End If
            Me.WindowState = ReaderSettingsHolder.Instance.WindowState
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(524), LogLevel), BlobStrings.ReadString(1021), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    ''' <summary>
    ''' True only while this form owns the foreground. ProcessTags uses it to skip SendKeys, which
    ''' would otherwise type the tag into this window.
    ''' </summary>
    Private ReadOnly Property IsWindowActive As Boolean
        Get
            Return GetForegroundWindow() = Me.Handle
        End Get
    End Property

    ''' <summary>
    ''' With the right password, the reader is stopped before Panel1's Enabled state is set, so no
    ''' tags are typed while the settings are open. A wrong password sets Panel1 from another blob
    ''' value and shows an error. Any other dialog result changes nothing.
    ''' </summary>
    Private Sub btnSetConfig_Click(sender As Object, e As EventArgs) Handles btnSetConfig.Click
        Try
            Using passwordDialog As New PasswordForm()
                If passwordDialog.ShowDialog() = CType(ResourceBlob.ReadInt32(548), DialogResult) Then
                    If passwordDialog.Password = ReaderSettingsHolder.Instance.Password Then
                        StopReader()
                        Panel1.Enabled = ResourceBlob.ReadInt32(556) <> 0
                    Else
                        Panel1.Enabled = ResourceBlob.ReadInt32(560) <> 0
                        MessageBox.Show(BlobStrings.ReadString(969), BlobStrings.ReadString(1004), CType(ResourceBlob.ReadInt32(564), MessageBoxButtons), CType(ResourceBlob.ReadInt32(568), MessageBoxIcon))
                    End If
                End If
            End Using
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(572), LogLevel), BlobStrings.ReadString(1128), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    Private Sub cbUseAnt1_CheckedChanged(sender As Object, e As EventArgs) Handles cbUseAnt1.CheckedChanged
        UpdateAntennas()
    End Sub

    Private Sub cbUseAnt2_CheckedChanged(sender As Object, e As EventArgs) Handles cbUseAnt2.CheckedChanged
        UpdateAntennas()
    End Sub

    ''' <summary>
    ''' With both antennas checked, it sets IsReading. With exactly one checked, it sets Protocol to
    ''' that antenna's blob value. With none checked, or with no reader yet, it changes nothing.
    ''' </summary>
    Private Sub UpdateAntennas()
        Try
            If _reader IsNot Nothing Then
                ' Because both operands are Boolean, And gives the same result as AndAlso here. It
                ' only skips short-circuiting.
                If cbUseAnt1.Checked And cbUseAnt2.Checked Then
                    _reader.IsReading = ResourceBlob.ReadInt32(596) <> 0
                ElseIf cbUseAnt1.Checked Then
                    _reader.Protocol = CType(ResourceBlob.ReadInt32(600), ProtocolSetting)
                ElseIf cbUseAnt2.Checked Then
                    _reader.Protocol = CType(ResourceBlob.ReadInt32(604), ProtocolSetting)
                End If
            End If
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(608), LogLevel), BlobStrings.ReadString(1235), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    Private Sub btnSaveConfig_Click(sender As Object, e As EventArgs) Handles btnSaveConfig.Click
        Try
            ' Fields are checked in a fixed order, and the first failing field stops the save and
            ' takes the focus, so nothing is persisted after an invalid entry.
            If Not _validator.IsValid(txtRFIDPower) Then
                MessageBox.Show(BlobStrings.ReadString(1336))
                txtRFIDPower.Focus()
                Return
            End If
            If Not _validator.IsValid(txtTagTimeout) Then
                MessageBox.Show(BlobStrings.ReadString(1375))
                txtTagTimeout.Focus()
                Return
            End If
            If Not _validator.IsValid(txtRxSensitivity) Then
                MessageBox.Show(BlobStrings.ReadString(1416))
                txtRxSensitivity.Focus()
                Return
            End If
            ' Each checkbox, taken as 0 or 1, is compared with a blob value. When both match, a
            ' message is shown and cbUseAnt1 is forced, which also raises UpdateAntennas on the
            ' current reader.
            If (If(cbUseAnt1.Checked, 1, 0) = ResourceBlob.ReadInt32(632)) And (If(cbUseAnt2.Checked, 1, 0) = ResourceBlob.ReadInt32(636)) Then
                MsgBox(BlobStrings.ReadString(1461), CType(ResourceBlob.ReadInt32(640), MsgBoxStyle), BlobStrings.ReadString(1534))
                cbUseAnt1.Checked = ResourceBlob.ReadInt32(644) <> 0
            End If
            ' The conversions run only after the validator has passed all three boxes, and they
            ' use the current culture's number format.
            ReaderSettingsHolder.Instance.RfidPower = CDbl(txtRFIDPower.Text)
            ReaderSettingsHolder.Instance.RxSensitivity = CInt(txtRxSensitivity.Text)
            ReaderSettingsHolder.Instance.TagTimeout = CInt(txtTagTimeout.Text)
            ReaderSettingsHolder.Instance.UseAnt1 = cbUseAnt1.Checked
            ReaderSettingsHolder.Instance.UseAnt2 = cbUseAnt2.Checked
            ReaderSettingsHolder.Instance.Save()
            ' Recomputes the cache timeout with the same factor as OnLoad, so a new TagTimeout
            ' applies to the next sightings.
            _tagCache.TagTimeout_ms = ReaderSettingsHolder.Instance.TagTimeout * ResourceBlob.ReadInt32(648)
            ' Sets the power on the old reader. StartReader then builds a new reader that reads
            ' RfidPower from the settings again.
            _reader.ReadPower = ReaderSettingsHolder.Instance.RfidPower
            Panel1.Enabled = ResourceBlob.ReadInt32(652) <> 0
            StartReader()
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(656), LogLevel), BlobStrings.ReadString(1567), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    ''' <summary>
    ''' Leaves settings untouched and restarts the reader with the stored values. Edited textbox
    ''' contents are not reverted.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Panel1.Enabled = ResourceBlob.ReadInt32(680) <> 0
        StartReader()
    End Sub

    ''' <summary>
    ''' Re-posts itself onto the UI thread when needed. Device setup follows _reader.IsConnected,
    ''' while the status label uses the isConnected argument.
    ''' </summary>
    Private Sub Reader_ConnectionChanged(isConnected As Boolean)
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New TagReader.ConnectionChangedHandler(AddressOf Reader_ConnectionChanged), isConnected)
            Else
                If _reader.IsConnected Then
                    ' Devices whose maximum power is at or below a blob threshold get both antenna
                    ' boxes set to fixed blob values, and those values are persisted at once.
                    If _reader.MaxReadPower <= ResourceBlob.ReadDouble(692) Then
                        cbUseAnt1.Checked = ResourceBlob.ReadInt32(700) <> 0
                        cbUseAnt2.Checked = ResourceBlob.ReadInt32(704) <> 0
                        ReaderSettingsHolder.Instance.UseAnt1 = cbUseAnt1.Checked
                        ReaderSettingsHolder.Instance.UseAnt2 = cbUseAnt2.Checked
                        ReaderSettingsHolder.Instance.Save()
                    End If
                    UpdateAntennas()
                    ' Swaps the provisional power rule for the device's real range. Example: a
                    ' device that reports 5 to 27 makes 30 invalid on the next save.
                    _validator.RemoveControl(txtRFIDPower)
                    _validator.AddDoubleControl(txtRFIDPower, ReaderSettingsHolder.Instance.RfidPower, _reader.MinReadPower, _reader.MaxReadPower, ResourceBlob.ReadInt32(708), ResourceBlob.ReadInt32(712) <> 0, ResourceBlob.ReadInt32(716) <> 0)
                    ' Clamps a stored power above the device maximum. For example, with a stored
                    ' 30 and a maximum of 27, the setting becomes 27, is saved, and the box shows
                    ' "27".
                    If ReaderSettingsHolder.Instance.RfidPower > _reader.MaxReadPower Then
                        ReaderSettingsHolder.Instance.RfidPower = _reader.MaxReadPower
                        ReaderSettingsHolder.Instance.Save()
                        txtRFIDPower.Text = CStr(ReaderSettingsHolder.Instance.RfidPower)
                    End If
                    If _reader.MaxReadPower > ResourceBlob.ReadDouble(720) Then
                        If cbUseAnt1.Checked And cbUseAnt2.Checked Then
                            _reader.IsReading = ResourceBlob.ReadInt32(728) <> 0
                        End If
                    End If
                End If
                UpdateStatusLabel(tsslReaderStatus, BlobStrings.ReadString(1676), isConnected)
            End If
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(732), LogLevel), BlobStrings.ReadString(1687), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    Private Sub Reader_StatusChanged(sender As TagReader, status As TagReader.ReaderStatus)
    End Sub

    ''' <summary>
    ''' BeginInvoke queues the call, so the worker thread is not blocked while the UI processes the
    ''' tags.
    ''' </summary>
    Private Sub Reader_TagsRead(sender As TagReader, tags As List(Of RfidTag))
        If Me.InvokeRequired Then
            Me.BeginInvoke(New TagReader.TagsReadHandler(AddressOf Reader_TagsRead), sender, tags)
            Return
        End If
        ProcessTags(tags)
    End Sub

    ''' <summary>
    ''' For an invalid license, the reader's message is shown, and a key is then requested whatever
    ''' the answer to the message box. A non-blank key is saved and the reader is restarted. The
    ''' status label reflects isValid.
    ''' </summary>
    Private Sub Reader_LicenseValidated(isValid As Boolean, message As String)
        Try
            If Me.InvokeRequired Then
                Dim asyncResult As IAsyncResult = Me.BeginInvoke(New TagReader.LicenseValidatedHandler(AddressOf Reader_LicenseValidated), isValid, message)
            ElseIf Not isValid Then
                Dim answer As MsgBoxResult = MsgBox(BlobStrings.ReadString(1827) & message, CType(ResourceBlob.ReadInt32(780), MsgBoxStyle), BlobStrings.ReadString(2059))
                Dim licenseKey As String = InputBox(BlobStrings.ReadString(2094), BlobStrings.ReadString(2197), BlobStrings.ReadString(2234), ResourceBlob.ReadInt32(784), ResourceBlob.ReadInt32(788))
                ' InputBox returns an empty string on Cancel, so a cancelled prompt leaves the
                ' stored key and the running reader unchanged.
                If licenseKey.Trim() <> "" Then
                    ReaderSettingsHolder.Instance.LicenseKey = licenseKey
                    Dim saved As Boolean = ReaderSettingsHolder.Instance.Save()
                    StopReader()
                    Threading.Thread.Sleep(ResourceBlob.ReadInt32(796))
                    StartReader()
                End If
                UpdateStatusLabel(tsslReaderStatus, BlobStrings.ReadString(1676), isValid)
            End If
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(800), LogLevel), BlobStrings.ReadString(2237), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    ''' <summary>
    ''' An exception on any tag is logged and abandons the rest of that batch.
    ''' </summary>
    Private Sub ProcessTags(tags As List(Of RfidTag))
        Try
            For Each tagData As RfidTag In tags
                ' A sensitivity of 0 turns the filter off. Otherwise, weaker reads are skipped.
                ' Example: with -60, a tag at -72 is dropped and a tag at -55 is kept.
                If ReaderSettingsHolder.Instance.RxSensitivity <> 0 Then
                    If tagData.Rssi < ReaderSettingsHolder.Instance.RxSensitivity Then
                        Continue For
                    End If
                End If
                Dim readerInfo As ReaderInformation = TryCast(tagData.Reader, ReaderInformation)
                Dim keystrokes As String = Nothing
                Dim listEntry As String = Nothing
                ' Touch returns the running sighting count for this EPC within the cache timeout.
                ' Only counts inside the blob-defined range below produce output.
                Dim seenCount As Integer = _tagCache.Touch(tagData.Epc)
                Select Case seenCount
                    Case ResourceBlob.ReadInt32(824) To ResourceBlob.ReadInt32(824) + ResourceBlob.ReadInt32(828)
                        If readerInfo IsNot Nothing Then
                            ' The EPC and the reader or antenna name go through
                            ' EscapeSendKeysText. The surrounding blob strings are appended as
                            ' they are, so they can carry SendKeys codes.
                            keystrokes = BlobStrings.ReadString(2364) & EscapeSendKeysText(tagData.Epc) & EscapeSendKeysText(readerInfo.ReaderModel) & BlobStrings.ReadString(2385)
                            listEntry = String.Format(BlobStrings.ReadString(2388), tagData.Epc, readerInfo.ReaderModel, tagData.Rssi, tagData.Protocol.Value.ToString())
                        Else
                            keystrokes = BlobStrings.ReadString(2431) & EscapeSendKeysText(tagData.Epc) & EscapeSendKeysText(tagData.AntennaName) & BlobStrings.ReadString(2385)
                            listEntry = String.Format(BlobStrings.ReadString(2468), tagData.Epc, tagData.AntennaName, tagData.Rssi, tagData.Protocol.Value.ToString())
                        End If
                        ' Keystrokes go only to another application. The list below is updated
                        ' either way.
                        If Not IsWindowActive Then
                            SendKeys.Send(keystrokes)
                        End If
                        ' Removes entries near the end until the count drops below the blob limit,
                        ' and only then inserts, so the list stays bounded.
                        Do While lstTagList.Items.Count >= ResourceBlob.ReadInt32(880)
                            lstTagList.Items.RemoveAt(lstTagList.Items.Count - ResourceBlob.ReadInt32(876))
                        Loop
                        lstTagList.Items.Insert(ResourceBlob.ReadInt32(884), listEntry)
                End Select
            Next
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(888), LogLevel), BlobStrings.ReadString(2531), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    ''' <summary>
    ''' Wraps each SendKeys special character in braces so it is typed literally. Example: "A+B(1)"
    ''' becomes "A{+}B{(}1{)}". Null or empty input is returned unchanged.
    ''' </summary>
    Private Shared Function EscapeSendKeysText(text As String) As String
        If String.IsNullOrEmpty(text) Then
            Return text
        End If
        Dim sb As New System.Text.StringBuilder(text.Length)
        For Each c As Char In text
            Select Case c
                Case "+"c, "^"c, "%"c, "~"c, "("c, ")"c, "{"c, "}"c, "["c, "]"c
                    sb.Append("{"c).Append(c).Append("}"c)
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Layout is suspended while four label properties change, and Refresh forces an immediate
    ''' repaint. The error branch leaves any existing tooltip in place.
    ''' </summary>
    Private Sub UpdateStatusLabel(label As ToolStripStatusLabel, caption As String, isOk As Boolean)
        Try
            Me.SuspendLayout()
            If isOk Then
                label.Text = caption & BlobStrings.ReadString(2741)
                label.BackColor = Color.LimeGreen
                label.ForeColor = Color.Black
                label.ToolTipText = Nothing
                label.Enabled = ResourceBlob.ReadInt32(964) <> 0
            Else
                label.Text = caption & BlobStrings.ReadString(2762)
                label.BackColor = Color.Red
                label.ForeColor = Color.White
                label.Enabled = ResourceBlob.ReadInt32(968) <> 0
            End If
            Me.ResumeLayout()
            Me.Refresh()
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(972), LogLevel), BlobStrings.ReadString(2785), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    Private Sub cbStartLogin_CheckedChanged(sender As Object, e As EventArgs) Handles cbStartLogin.CheckedChanged
        Try
            ' The setting is saved before the shortcut is touched, so a shortcut failure is only
            ' logged and the saved flag stays as it is.
            ReaderSettingsHolder.Instance.StartAtLogin = cbStartLogin.Checked
            ReaderSettingsHolder.Instance.Save()
            If ReaderSettingsHolder.Instance.StartAtLogin Then
                InstallStartupShortcut()
            Else
                DeleteStartupShortcut()
            End If
        Catch ex As Exception
            Logger.LogError(CType(ResourceBlob.ReadInt32(996), LogLevel), BlobStrings.ReadString(2898), New Object() {Me.Name, ex.Message, BlobStrings.ReadString(768), ex.StackTrace})
        End Try
    End Sub

    Public Shared Function IsStartupShortcutPresent() As Boolean
        Return IO.File.Exists(_shortcutPath)
    End Function

    ''' <summary>
    ''' Writes the shortcut to this program into the startup folder through the Windows shell.
    ''' </summary>
    Public Shared Sub InstallStartupShortcut()
        ' Late-bound COM calls through the Windows Script Host shell object. CreateShortcut at an
        ' existing path loads that shortcut, and Save overwrites it with the current executable
        ' path.
        Dim shell As Object = CreateObject("WScript.Shell")
        Dim shortcut As Object = shell.CreateShortcut(_shortcutPath)
        shortcut.TargetPath = Application.ExecutablePath
        shortcut.WorkingDirectory = Application.StartupPath
        shortcut.Save()
    End Sub

    Public Shared Sub DeleteStartupShortcut()
        ' Deletes only the file at _shortcutPath, the same path that InstallStartupShortcut
        ' writes.
        If IsStartupShortcutPresent() Then
            IO.File.Delete(_shortcutPath)
        End If
    End Sub

    Private Sub Panel1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Panel1.MouseDoubleClick
        ' The new Enabled value is true when the current state, taken as 0 or 1, equals a blob
        ' value.
        Panel1.Enabled = (If(Panel1.Enabled, 1, 0) = ResourceBlob.ReadInt32(1044))
    End Sub

End Class
