<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PasswordForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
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
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblSeparator = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.lblPassword.AutoSize = ResourceBlob.ReadInt32(92) <> 0
        Me.lblPassword.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(96), ResourceBlob.ReadInt32(100))
        Me.lblPassword.Name = BlobStrings.ReadString(325)
        Me.lblPassword.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(104), ResourceBlob.ReadInt32(108))
        Me.lblPassword.TabIndex = ResourceBlob.ReadInt32(112)
        Me.lblPassword.Text = BlobStrings.ReadString(348)
        Me.txtPassword.Font = New System.Drawing.Font(BlobStrings.ReadString(369), ResourceBlob.ReadSingle(116), CType(ResourceBlob.ReadInt32(120), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(124), System.Drawing.GraphicsUnit), CType(ResourceBlob.ReadInt32(128), Byte))
        Me.txtPassword.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(132), ResourceBlob.ReadInt32(136))
        Me.txtPassword.Name = BlobStrings.ReadString(380)
        Me.txtPassword.PasswordChar = ChrW(ResourceBlob.ReadInt32(140))
        Me.txtPassword.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(144), ResourceBlob.ReadInt32(148))
        Me.txtPassword.TabIndex = ResourceBlob.ReadInt32(152)
        Me.btnOK.Anchor = CType(ResourceBlob.ReadInt32(156), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(160), ResourceBlob.ReadInt32(164))
        Me.btnOK.Name = BlobStrings.ReadString(403)
        Me.btnOK.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(168), ResourceBlob.ReadInt32(172))
        Me.btnOK.TabIndex = ResourceBlob.ReadInt32(176)
        Me.btnOK.Text = BlobStrings.ReadString(414)
        Me.btnOK.UseVisualStyleBackColor = ResourceBlob.ReadInt32(180) <> 0
        Me.btnCancel.Anchor = CType(ResourceBlob.ReadInt32(184), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = CType(ResourceBlob.ReadInt32(188), System.Windows.Forms.DialogResult)
        Me.btnCancel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(192), ResourceBlob.ReadInt32(196))
        Me.btnCancel.Name = BlobStrings.ReadString(421)
        Me.btnCancel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(200), ResourceBlob.ReadInt32(204))
        Me.btnCancel.TabIndex = ResourceBlob.ReadInt32(208)
        Me.btnCancel.Text = BlobStrings.ReadString(440)
        Me.btnCancel.UseVisualStyleBackColor = ResourceBlob.ReadInt32(212) <> 0
        Me.lblSeparator.Anchor = CType(ResourceBlob.ReadInt32(216), System.Windows.Forms.AnchorStyles)
        Me.lblSeparator.BorderStyle = CType(ResourceBlob.ReadInt32(220), System.Windows.Forms.BorderStyle)
        Me.lblSeparator.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(224), ResourceBlob.ReadInt32(228))
        Me.lblSeparator.Name = BlobStrings.ReadString(455)
        Me.lblSeparator.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(232), ResourceBlob.ReadInt32(236))
        Me.lblSeparator.TabIndex = ResourceBlob.ReadInt32(240)
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ResourceBlob.ReadSingle(244), ResourceBlob.ReadSingle(248))
        Me.AutoScaleMode = CType(ResourceBlob.ReadInt32(252), System.Windows.Forms.AutoScaleMode)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(ResourceBlob.ReadInt32(256), ResourceBlob.ReadInt32(260))
        Me.ControlBox = ResourceBlob.ReadInt32(264) <> 0
        Me.Controls.Add(Me.lblSeparator)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = BlobStrings.ReadString(480)
        Me.StartPosition = CType(ResourceBlob.ReadInt32(268), System.Windows.Forms.FormStartPosition)
        Me.Text = BlobStrings.ReadString(513)
        Me.TopMost = ResourceBlob.ReadInt32(272) <> 0
        Me.ResumeLayout()
    End Sub
    Friend WithEvents lblPassword As Label
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents lblSeparator As Label
End Class
