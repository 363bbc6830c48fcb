' Puts one Windows Forms form behind a tray icon: the constructor builds the NotifyIcon and its
' show, hide and exit menu, and AttachForm ties a form to it. ShowForm and HideToTray move the
' form between window and tray by setting window state, visibility, taskbar presence and border
' style from integers stored in ResourceBlob. When MinimizeToTray or CloseToTray is on, the form's
' SizeChanged and FormClosing events go through those same two methods. Double-clicking the icon
' or choosing a menu item calls them directly. FormClosed disposes the menu and the icon, which
' ends the controller's use.
Imports System.Windows.Forms
Imports System.Drawing

Public NotInheritable Class TrayController

#Region " Fields "

    Private _form As Form

    Private _notifyIcon As NotifyIcon
    Private _contextMenu As ContextMenuStrip

    ''' <summary>
    ''' Each flag starts from a four-byte integer in ResourceBlob, and any nonzero value converts to
    ''' True. The exit menu item also rewrites _exiting around its call to Application.Exit.
    ''' </summary>
    Private _exiting As Boolean = ResourceBlob.ReadInt32(2188)
    Private _minimizeToTray As Boolean = ResourceBlob.ReadInt32(2192)
    Private _closeToTray As Boolean = ResourceBlob.ReadInt32(2196)
    Private _startMinimized As Boolean = ResourceBlob.ReadInt32(2200)
    Private _showInTaskbar As Boolean = ResourceBlob.ReadInt32(2204)

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Builds the tray menu: a named show item whose font style comes from ResourceBlob, a hide
    ''' item, a separator and an exit item. The NotifyIcon is created here without an icon or text,
    ''' and AttachForm fills those in if they are still unset.
    ''' </summary>
    Public Sub New()
        Me._contextMenu = New ContextMenuStrip

        Dim showItem As New ToolStripMenuItem(BlobStrings.ReadString(5201), Nothing, AddressOf Me.ShowMenuItem_Click, BlobStrings.ReadString(5212))
        showItem.Font = New System.Drawing.Font(showItem.Font, CType(ResourceBlob.ReadInt32(2208), FontStyle))

        Me._contextMenu.Items.Add(showItem)
        Me._contextMenu.Items.Add(BlobStrings.ReadString(5221), Nothing, AddressOf HideMenuItem_Click)
        Me._contextMenu.Items.Add(New System.Windows.Forms.ToolStripSeparator)
        Me._contextMenu.Items.Add(BlobStrings.ReadString(5232), Nothing, AddressOf ExitMenuItem_Click)

        Me._notifyIcon = New NotifyIcon
        Me._notifyIcon.ContextMenuStrip = Me._contextMenu
        AddHandler Me._notifyIcon.DoubleClick, AddressOf NotifyIcon_DoubleClick
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' With no form attached, the answer falls back to a stored value, which converts to True when
    ''' nonzero.
    ''' </summary>
    Public ReadOnly Property IsFormVisible As Boolean
        Get
            If Me._form IsNot Nothing Then
                Return Me._form.Visible
            End If
            Return ResourceBlob.ReadInt32(2104)
        End Get
    End Property

    Public ReadOnly Property IsMinimized As Boolean
        Get
            If Me._form IsNot Nothing Then
                ' WindowState is compared as an integer to a stored value, not to a
                ' FormWindowState member.
                Return CInt(Me._form.WindowState) = ResourceBlob.ReadInt32(2108)
            End If
            Return ResourceBlob.ReadInt32(2112)
        End Get
    End Property

    Public Property MinimizeToTray As Boolean
        Get
            Return Me._minimizeToTray
        End Get
        Set(ByVal value As Boolean)
            ' This runs only when the value changes. Turning it on hides a form that is already
            ' minimized. Turning it off shows a form that is hidden in the tray.
            If value <> Me._minimizeToTray Then
                Me._minimizeToTray = value
                If Me._minimizeToTray Then
                    If Me.IsMinimized Then Me.HideToTray()
                Else
                    If Not Me.IsFormVisible Then Me.ShowForm()
                End If
            End If
        End Set
    End Property

    Public Property BalloonTipIcon As ToolTipIcon
        Get
            Return Me._notifyIcon.BalloonTipIcon
        End Get
        Set(ByVal value As ToolTipIcon)
            Me._notifyIcon.BalloonTipIcon = value
        End Set
    End Property

    Public Property BalloonTipText As String
        Get
            Return Me._notifyIcon.BalloonTipText
        End Get
        Set(ByVal value As String)
            Me._notifyIcon.BalloonTipText = value
        End Set
    End Property

    Public Property BalloonTipTitle As String
        Get
            Return Me._notifyIcon.BalloonTipTitle
        End Get
        Set(ByVal value As String)
            Me._notifyIcon.BalloonTipTitle = value
        End Set
    End Property

    Public Property Icon As System.Drawing.Icon
        Get
            Return Me._notifyIcon.Icon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            Me._notifyIcon.Icon = value
        End Set
    End Property

    ''' <summary>
    ''' Only Form_FormClosing reads this, so changing it has no immediate effect on the form.
    ''' </summary>
    Public Property CloseToTray As Boolean
        Get
            Return Me._closeToTray
        End Get
        Set(ByVal value As Boolean)
            Me._closeToTray = value
        End Set
    End Property

    ''' <summary>
    ''' ShowForm reads this to decide whether the tray icon stays visible once the form is shown.
    ''' </summary>
    Public Property StartMinimized As Boolean
        Get
            Return Me._startMinimized
        End Get
        Set(ByVal value As Boolean)
            Me._startMinimized = value
        End Set
    End Property

    ''' <summary>
    ''' Only stored here: ShowForm and HideToTray set the form's taskbar flag from ResourceBlob, not
    ''' from this value.
    ''' </summary>
    Public Property ShowInTaskbar As Boolean
        Get
            Return Me._showInTaskbar
        End Get
        Set(ByVal value As Boolean)
            Me._showInTaskbar = value
        End Set
    End Property

    Public Property Tooltip As String
        Get
            Return Me._notifyIcon.Text
        End Get
        Set(ByVal value As String)
            Me._notifyIcon.Text = value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' A null form is ignored. The icon and tooltip are copied from the form only while they are
    ''' still empty, so values set before attaching are kept, and the tooltip gets a stored suffix
    ''' appended. The three handlers keep the tray state in step with the form until FormClosed
    ''' removes them. The final branch applies the matching tray state right away.
    ''' </summary>
    Public Sub AttachForm(form As Form)
        If form IsNot Nothing Then
            Me._form = form
            If Me._notifyIcon.Icon Is Nothing Then Me._notifyIcon.Icon = Me._form.Icon
            If String.IsNullOrEmpty(Me._notifyIcon.Text) Then Me._notifyIcon.Text = Me._form.Text & BlobStrings.ReadString(5156)
            AddHandler Me._form.FormClosed, AddressOf Me.Form_FormClosed
            AddHandler Me._form.FormClosing, AddressOf Me.Form_FormClosing
            AddHandler Me._form.SizeChanged, AddressOf Me.Form_SizeChanged

            If CInt(Me._form.WindowState) = ResourceBlob.ReadInt32(2116) Then
                Me.HideToTray()
            Else
                Me.ShowForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs an attached form, because _form is used without a check. Visibility, taskbar presence
    ''' and border style change only while the form is hidden, so a visible form keeps its current
    ''' border. The window state is replaced only when it equals one stored value.
    ''' </summary>
    Public Sub ShowForm()
        If Not Me._form.Visible Then
            Me._form.ShowInTaskbar = (ResourceBlob.ReadInt32(2120) <> 0)
            Me._form.Visible = (ResourceBlob.ReadInt32(2124) <> 0)
            Me._form.FormBorderStyle = CType(ResourceBlob.ReadInt32(2128), FormBorderStyle)
        End If
        If Me._form.WindowState = ResourceBlob.ReadInt32(2132) Then Me._form.WindowState = CType(ResourceBlob.ReadInt32(2136), FormWindowState)
        ' The tray icon is visible only when StartMinimized, taken as 1 or 0, equals a stored
        ' integer.
        Me._notifyIcon.Visible = (If(Me._startMinimized, 1, 0) = ResourceBlob.ReadInt32(2140))
    End Sub

    ''' <summary>
    ''' Sets the window state before hiding, and restyles and hides only a visible form, so a second
    ''' call does not redo that work. The tray icon's visibility is set on every call.
    ''' </summary>
    Public Sub HideToTray()
        If Me._form.WindowState <> ResourceBlob.ReadInt32(2144) Then Me._form.WindowState = CType(ResourceBlob.ReadInt32(2148), FormWindowState)
        If Me._form.Visible Then
            Me._form.FormBorderStyle = CType(ResourceBlob.ReadInt32(2152), FormBorderStyle)
            Me._form.ShowInTaskbar = (ResourceBlob.ReadInt32(2156) <> 0)
            Me._form.Visible = (ResourceBlob.ReadInt32(2160) <> 0)
        End If
        Me._notifyIcon.Visible = (ResourceBlob.ReadInt32(2164) <> 0)
    End Sub

    Public Sub ShowBalloonTip(timeout As Integer)
        Me._notifyIcon.ShowBalloonTip(timeout)
    End Sub

    Public Sub ShowBalloonTip(timeout As Integer, tipTitle As String, tipText As String, tipIcon As ToolTipIcon)
        Me._notifyIcon.ShowBalloonTip(timeout, tipTitle, tipText, tipIcon)
    End Sub

    ''' <summary>
    ''' Acts only when MinimizeToTray is on. ShowForm and HideToTray change WindowState and so raise
    ''' SizeChanged again; the Visible checks stop them from running a second time for the same
    ''' state.
    ''' </summary>
    Private Sub Form_SizeChanged(sender As Object, e As EventArgs)
        If Me._minimizeToTray Then
            If CInt(Me._form.WindowState) = ResourceBlob.ReadInt32(2168) Then
                If Me._form.Visible Then Me.HideToTray()
            Else
                If Not Me._form.Visible Then Me.ShowForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The close is stopped only when CloseToTray is on, the close reason equals a stored value,
    ''' and no exit from the tray menu is under way. In that case the form is hidden and Cancel is
    ''' set from ResourceBlob.
    ''' </summary>
    Private Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs)
        If Me._notifyIcon IsNot Nothing Then
            If Me._closeToTray Then
                If CInt(e.CloseReason) = ResourceBlob.ReadInt32(2172) AndAlso Not Me._exiting Then
                    Me.HideToTray()
                    e.Cancel = (ResourceBlob.ReadInt32(2176) <> 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the form's handlers and disposes the menu and the tray icon, so the controller is
    ''' finished once its form closes. After this, properties that reach _notifyIcon throw
    ''' NullReferenceException.
    ''' </summary>
    Private Sub Form_FormClosed(sender As Object, e As FormClosedEventArgs)
        If Me._form IsNot Nothing Then
            RemoveHandler Me._form.FormClosed, AddressOf Me.Form_FormClosed
            RemoveHandler Me._form.FormClosing, AddressOf Me.Form_FormClosing
            RemoveHandler Me._form.SizeChanged, AddressOf Me.Form_SizeChanged
            Me._form = Nothing
        End If

        If Me._contextMenu IsNot Nothing Then
            Me._contextMenu.Items.Clear()
            Me._contextMenu.Dispose()
        End If

        If Me._notifyIcon IsNot Nothing Then
            RemoveHandler Me._notifyIcon.DoubleClick, AddressOf Me.NotifyIcon_DoubleClick
            Me._notifyIcon.Dispose()
            Me._notifyIcon = Nothing
        End If
    End Sub

    Private Sub NotifyIcon_DoubleClick(sender As Object, e As EventArgs)
        Me.ShowForm()
    End Sub

    Private Sub ShowMenuItem_Click(sender As Object, e As EventArgs)
        Me.ShowForm()
    End Sub

    Private Sub HideMenuItem_Click(sender As Object, e As EventArgs)
        Me.HideToTray()
    End Sub

    ''' <summary>
    ''' _exiting is set before Application.Exit, which raises FormClosing on open forms, so
    ''' Form_FormClosing lets this close go through instead of hiding to the tray. It is then set
    ''' again from another stored value.
    ''' </summary>
    Private Sub ExitMenuItem_Click(sender As Object, e As EventArgs)
        Me._exiting = ResourceBlob.ReadInt32(2180)
        Application.Exit()
        Me._exiting = ResourceBlob.ReadInt32(2184)
    End Sub

#End Region

End Class
