<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ReaderConfigForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReaderConfigForm))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tsslReaderStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslComStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lstTagList = New System.Windows.Forms.ListBox()
        Me.txtRxSensitivity = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTagTimeout = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtRFIDPower = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnSaveConfig = New System.Windows.Forms.Button()
        Me.cbStartLogin = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbUseAnt2 = New System.Windows.Forms.CheckBox()
        Me.cbUseAnt1 = New System.Windows.Forms.CheckBox()
        Me.btnSetConfig = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.StatusStrip.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.AutoSize = ResourceBlob.ReadInt32(1048) <> 0
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslReaderStatus, Me.tsslComStatus, Me.tsslVersion})
        Me.StatusStrip.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1068), ResourceBlob.ReadInt32(1072))
        Me.StatusStrip.Name = BlobStrings.ReadString(3136)
        Me.StatusStrip.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1076), ResourceBlob.ReadInt32(1080))
        Me.StatusStrip.SizingGrip = ResourceBlob.ReadInt32(1084) <> 0
        Me.StatusStrip.TabIndex = ResourceBlob.ReadInt32(1088)
        Me.StatusStrip.Text = BlobStrings.ReadString(3159)
        '
        'tsslReaderStatus
        '
        Me.tsslReaderStatus.AutoSize = ResourceBlob.ReadInt32(1092) <> 0
        Me.tsslReaderStatus.BorderSides = CType(ResourceBlob.ReadInt32(1096), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslReaderStatus.BorderStyle = CType(ResourceBlob.ReadInt32(1100), System.Windows.Forms.Border3DStyle)
        Me.tsslReaderStatus.Font = New System.Drawing.Font(BlobStrings.ReadString(3184), ResourceBlob.ReadSingle(1104), CType(ResourceBlob.ReadInt32(1108), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(1112), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(1116) And &HFF))
        Me.tsslReaderStatus.Name = BlobStrings.ReadString(3201)
        Me.tsslReaderStatus.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1120), ResourceBlob.ReadInt32(1124))
        Me.tsslReaderStatus.Text = BlobStrings.ReadString(3234)
        Me.tsslReaderStatus.TextAlign = CType(ResourceBlob.ReadInt32(1128), System.Drawing.ContentAlignment)
        '
        'tsslComStatus
        '
        Me.tsslComStatus.AutoSize = ResourceBlob.ReadInt32(1132) <> 0
        Me.tsslComStatus.BorderSides = CType(ResourceBlob.ReadInt32(1136), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslComStatus.BorderStyle = CType(ResourceBlob.ReadInt32(1140), System.Windows.Forms.Border3DStyle)
        Me.tsslComStatus.Font = New System.Drawing.Font(BlobStrings.ReadString(3184), ResourceBlob.ReadSingle(1144), CType(ResourceBlob.ReadInt32(1148), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(1152), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(1156) And &HFF))
        Me.tsslComStatus.ImageAlign = CType(ResourceBlob.ReadInt32(1160), System.Drawing.ContentAlignment)
        Me.tsslComStatus.Name = BlobStrings.ReadString(3253)
        Me.tsslComStatus.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1164), ResourceBlob.ReadInt32(1168))
        Me.tsslComStatus.Text = BlobStrings.ReadString(3280)
        Me.tsslComStatus.TextAlign = CType(ResourceBlob.ReadInt32(1172), System.Drawing.ContentAlignment)
        Me.tsslComStatus.Visible = ResourceBlob.ReadInt32(1176) <> 0
        '
        'tsslVersion
        '
        Me.tsslVersion.AutoSize = ResourceBlob.ReadInt32(1180) <> 0
        Me.tsslVersion.BorderSides = CType(ResourceBlob.ReadInt32(1184), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslVersion.BorderStyle = CType(ResourceBlob.ReadInt32(1188), System.Windows.Forms.Border3DStyle)
        Me.tsslVersion.Font = New System.Drawing.Font(BlobStrings.ReadString(3184), ResourceBlob.ReadSingle(1192), CType(ResourceBlob.ReadInt32(1196), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(1200), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(1204) And &HFF))
        Me.tsslVersion.Name = BlobStrings.ReadString(3293)
        Me.tsslVersion.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1208), ResourceBlob.ReadInt32(1212))
        Me.tsslVersion.Spring = ResourceBlob.ReadInt32(1216) <> 0
        Me.tsslVersion.Text = BlobStrings.ReadString(3316)
        Me.tsslVersion.TextAlign = CType(ResourceBlob.ReadInt32(1220), System.Drawing.ContentAlignment)
        '
        'lstTagList
        '
        Me.lstTagList.Anchor = CType(ResourceBlob.ReadInt32(1224), System.Windows.Forms.AnchorStyles)
        Me.lstTagList.FormattingEnabled = ResourceBlob.ReadInt32(1228) <> 0
        Me.lstTagList.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1232), ResourceBlob.ReadInt32(1236))
        Me.lstTagList.Name = BlobStrings.ReadString(3349)
        Me.lstTagList.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1240), ResourceBlob.ReadInt32(1244))
        Me.lstTagList.TabIndex = ResourceBlob.ReadInt32(1248)
        '
        'txtRxSensitivity
        '
        Me.txtRxSensitivity.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1252), ResourceBlob.ReadInt32(1256))
        Me.txtRxSensitivity.Name = BlobStrings.ReadString(3370)
        Me.txtRxSensitivity.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1260), ResourceBlob.ReadInt32(1264))
        Me.txtRxSensitivity.TabIndex = ResourceBlob.ReadInt32(1268)
        '
        'Label9
        '
        Me.Label9.AutoSize = ResourceBlob.ReadInt32(1272) <> 0
        Me.Label9.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1276), ResourceBlob.ReadInt32(1280))
        Me.Label9.Name = BlobStrings.ReadString(3403)
        Me.Label9.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1284), ResourceBlob.ReadInt32(1288))
        Me.Label9.TabIndex = ResourceBlob.ReadInt32(1292)
        Me.Label9.Text = BlobStrings.ReadString(3416)
        '
        'txtTagTimeout
        '
        Me.txtTagTimeout.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1296), ResourceBlob.ReadInt32(1300))
        Me.txtTagTimeout.Name = BlobStrings.ReadString(3445)
        Me.txtTagTimeout.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1304), ResourceBlob.ReadInt32(1308))
        Me.txtTagTimeout.TabIndex = ResourceBlob.ReadInt32(1312)
        '
        'Label8
        '
        Me.Label8.AutoSize = ResourceBlob.ReadInt32(1316) <> 0
        Me.Label8.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1320), ResourceBlob.ReadInt32(1324))
        Me.Label8.Name = BlobStrings.ReadString(3472)
        Me.Label8.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1328), ResourceBlob.ReadInt32(1332))
        Me.Label8.TabIndex = ResourceBlob.ReadInt32(1336)
        Me.Label8.Text = BlobStrings.ReadString(3485)
        '
        'txtRFIDPower
        '
        Me.txtRFIDPower.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1340), ResourceBlob.ReadInt32(1344))
        Me.txtRFIDPower.Name = BlobStrings.ReadString(3520)
        Me.txtRFIDPower.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1348), ResourceBlob.ReadInt32(1352))
        Me.txtRFIDPower.TabIndex = ResourceBlob.ReadInt32(1356)
        '
        'Label7
        '
        Me.Label7.AutoSize = ResourceBlob.ReadInt32(1360) <> 0
        Me.Label7.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1364), ResourceBlob.ReadInt32(1368))
        Me.Label7.Name = BlobStrings.ReadString(3545)
        Me.Label7.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1372), ResourceBlob.ReadInt32(1376))
        Me.Label7.TabIndex = ResourceBlob.ReadInt32(1380)
        Me.Label7.Text = BlobStrings.ReadString(3558)
        '
        'btnSaveConfig
        '
        Me.btnSaveConfig.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1384), ResourceBlob.ReadInt32(1388))
        Me.btnSaveConfig.Name = BlobStrings.ReadString(3579)
        Me.btnSaveConfig.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1392), ResourceBlob.ReadInt32(1396))
        Me.btnSaveConfig.TabIndex = ResourceBlob.ReadInt32(1400)
        Me.btnSaveConfig.Text = BlobStrings.ReadString(3606)
        Me.btnSaveConfig.UseVisualStyleBackColor = ResourceBlob.ReadInt32(1404) <> 0
        '
        'cbStartLogin
        '
        Me.cbStartLogin.AutoSize = ResourceBlob.ReadInt32(1408) <> 0
        Me.cbStartLogin.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1412), ResourceBlob.ReadInt32(1416))
        Me.cbStartLogin.Name = BlobStrings.ReadString(3629)
        Me.cbStartLogin.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1420), ResourceBlob.ReadInt32(1424))
        Me.cbStartLogin.TabIndex = ResourceBlob.ReadInt32(1428)
        Me.cbStartLogin.Text = BlobStrings.ReadString(3654)
        Me.cbStartLogin.UseVisualStyleBackColor = ResourceBlob.ReadInt32(1432) <> 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.cbUseAnt2)
        Me.Panel1.Controls.Add(Me.cbUseAnt1)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.cbStartLogin)
        Me.Panel1.Controls.Add(Me.btnSaveConfig)
        Me.Panel1.Controls.Add(Me.txtRxSensitivity)
        Me.Panel1.Controls.Add(Me.txtRFIDPower)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtTagTimeout)
        Me.Panel1.Enabled = ResourceBlob.ReadInt32(1436) <> 0
        Me.Panel1.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1440), ResourceBlob.ReadInt32(1444))
        Me.Panel1.Name = BlobStrings.ReadString(3707)
        Me.Panel1.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1448), ResourceBlob.ReadInt32(1452))
        Me.Panel1.TabIndex = ResourceBlob.ReadInt32(1456)
        '
        'cbUseAnt2
        '
        Me.cbUseAnt2.AutoSize = ResourceBlob.ReadInt32(1460) <> 0
        Me.cbUseAnt2.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1464), ResourceBlob.ReadInt32(1468))
        Me.cbUseAnt2.Name = BlobStrings.ReadString(3720)
        Me.cbUseAnt2.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1472), ResourceBlob.ReadInt32(1476))
        Me.cbUseAnt2.TabIndex = ResourceBlob.ReadInt32(1480)
        Me.cbUseAnt2.Text = BlobStrings.ReadString(3739)
        Me.cbUseAnt2.UseVisualStyleBackColor = ResourceBlob.ReadInt32(1484) <> 0
        '
        'cbUseAnt1
        '
        Me.cbUseAnt1.AutoSize = ResourceBlob.ReadInt32(1488) <> 0
        Me.cbUseAnt1.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1492), ResourceBlob.ReadInt32(1496))
        Me.cbUseAnt1.Name = BlobStrings.ReadString(3766)
        Me.cbUseAnt1.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1500), ResourceBlob.ReadInt32(1504))
        Me.cbUseAnt1.TabIndex = ResourceBlob.ReadInt32(1508)
        Me.cbUseAnt1.Text = BlobStrings.ReadString(3785)
        Me.cbUseAnt1.UseVisualStyleBackColor = ResourceBlob.ReadInt32(1512) <> 0
        '
        'btnSetConfig
        '
        Me.btnSetConfig.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1516), ResourceBlob.ReadInt32(1520))
        Me.btnSetConfig.Name = BlobStrings.ReadString(3812)
        Me.btnSetConfig.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1524), ResourceBlob.ReadInt32(1528))
        Me.btnSetConfig.TabIndex = ResourceBlob.ReadInt32(1532)
        Me.btnSetConfig.Text = BlobStrings.ReadString(3837)
        Me.btnSetConfig.UseVisualStyleBackColor = ResourceBlob.ReadInt32(1536) <> 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1540), ResourceBlob.ReadInt32(1544))
        Me.btnCancel.Name = BlobStrings.ReadString(421)
        Me.btnCancel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1548), ResourceBlob.ReadInt32(1552))
        Me.btnCancel.TabIndex = ResourceBlob.ReadInt32(1556)
        Me.btnCancel.Text = BlobStrings.ReadString(3858)
        Me.btnCancel.UseVisualStyleBackColor = ResourceBlob.ReadInt32(1560) <> 0
        '
        'ReaderConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ResourceBlob.ReadSingle(1564), ResourceBlob.ReadSingle(1568))
        Me.AutoScaleMode = CType(ResourceBlob.ReadInt32(1572), System.Windows.Forms.AutoScaleMode)
        Me.ClientSize = New System.Drawing.Size(ResourceBlob.ReadInt32(1576), ResourceBlob.ReadInt32(1580))
        Me.Controls.Add(Me.btnSetConfig)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lstTagList)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject(BlobStrings.ReadString(3871)), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(ResourceBlob.ReadInt32(1584), ResourceBlob.ReadInt32(1588))
        Me.Name = BlobStrings.ReadString(3892)
        Me.StartPosition = CType(ResourceBlob.ReadInt32(1592), System.Windows.Forms.FormStartPosition)
        Me.Text = BlobStrings.ReadString(3907)
        Me.StatusStrip.ResumeLayout(ResourceBlob.ReadInt32(1596) <> 0)
        Me.StatusStrip.PerformLayout()
        Me.Panel1.ResumeLayout(ResourceBlob.ReadInt32(1600) <> 0)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(ResourceBlob.ReadInt32(1604) <> 0)

    End Sub

    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslReaderStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslComStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lstTagList As System.Windows.Forms.ListBox
    Friend WithEvents txtRxSensitivity As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTagTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtRFIDPower As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnSaveConfig As System.Windows.Forms.Button
    Friend WithEvents cbStartLogin As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSetConfig As System.Windows.Forms.Button
    Friend WithEvents cbUseAnt2 As System.Windows.Forms.CheckBox
    Friend WithEvents cbUseAnt1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
