<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PasswordForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    SingletonHolder15.cf54ef16e6b3b7f352c2a1b83ef85a4c5(components)
                End If
            End If
        Finally
            StaticHolder017.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        StaticHolder146.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me, ResourceManagerProvider.cbd67f22f2849bcb91c2b70f9dc84d19b())
        LabelStyler.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me, LabelResourceKey.cbd67f22f2849bcb91c2b70f9dc84d19b())
        ButtonStyler.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me, ButtonResourceKey.cbd67f22f2849bcb91c2b70f9dc84d19b())
        Marker029.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me, ButtonResourceKey.cbd67f22f2849bcb91c2b70f9dc84d19b())
        Marker082.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me, ResourceManagerProvider.cbd67f22f2849bcb91c2b70f9dc84d19b())
        StaticHolder014.cbd67f22f2849bcb91c2b70f9dc84d19b(Me)
        StaticHolder148.cf54ef16e6b3b7f352c2a1b83ef85a4c5(StaticHolder028.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), ResourceBlob.ReadInt32(92) <> 0)
        Marker133.cf54ef16e6b3b7f352c2a1b83ef85a4c5(StaticHolder028.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Point(ResourceBlob.ReadInt32(96), ResourceBlob.ReadInt32(100)))
        StaticHolder097.cf54ef16e6b3b7f352c2a1b83ef85a4c5(StaticHolder028.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), BlobStrings.ReadString(325))
        StaticHolder089.cf54ef16e6b3b7f352c2a1b83ef85a4c5(StaticHolder028.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Size(ResourceBlob.ReadInt32(104), ResourceBlob.ReadInt32(108)))
        Marker108.cf54ef16e6b3b7f352c2a1b83ef85a4c5(StaticHolder028.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), ResourceBlob.ReadInt32(112))
        StaticHolder022.cf54ef16e6b3b7f352c2a1b83ef85a4c5(StaticHolder028.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), BlobStrings.ReadString(348))
        StaticHolder111.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker060.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), Marker019.cbd67f22f2849bcb91c2b70f9dc84d19b(BlobStrings.ReadString(369), ResourceBlob.ReadSingle(116), CType(ResourceBlob.ReadInt32(120), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(124), System.Drawing.GraphicsUnit), CType(ResourceBlob.ReadInt32(128), Byte)))
        Marker133.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker060.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Point(ResourceBlob.ReadInt32(132), ResourceBlob.ReadInt32(136)))
        StaticHolder097.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker060.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), BlobStrings.ReadString(380))
        PasswordCharSetter.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker060.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), ChrW(ResourceBlob.ReadInt32(140)))
        StaticHolder089.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker060.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Size(ResourceBlob.ReadInt32(144), ResourceBlob.ReadInt32(148)))
        Marker108.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker060.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), ResourceBlob.ReadInt32(152))
        StaticHolder144.cf54ef16e6b3b7f352c2a1b83ef85a4c5(OkButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), CType(ResourceBlob.ReadInt32(156), System.Windows.Forms.AnchorStyles))
        Marker133.cf54ef16e6b3b7f352c2a1b83ef85a4c5(OkButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Point(ResourceBlob.ReadInt32(160), ResourceBlob.ReadInt32(164)))
        StaticHolder097.cf54ef16e6b3b7f352c2a1b83ef85a4c5(OkButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), BlobStrings.ReadString(403))
        StaticHolder089.cf54ef16e6b3b7f352c2a1b83ef85a4c5(OkButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Size(ResourceBlob.ReadInt32(168), ResourceBlob.ReadInt32(172)))
        Marker108.cf54ef16e6b3b7f352c2a1b83ef85a4c5(OkButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), ResourceBlob.ReadInt32(176))
        ButtonTextSetter.cf54ef16e6b3b7f352c2a1b83ef85a4c5(OkButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), BlobStrings.ReadString(414))
        Marker116.cf54ef16e6b3b7f352c2a1b83ef85a4c5(OkButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), ResourceBlob.ReadInt32(180) <> 0)
        StaticHolder144.cf54ef16e6b3b7f352c2a1b83ef85a4c5(CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), CType(ResourceBlob.ReadInt32(184), System.Windows.Forms.AnchorStyles))
        StaticHolder121.cf54ef16e6b3b7f352c2a1b83ef85a4c5(CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), CType(ResourceBlob.ReadInt32(188), System.Windows.Forms.DialogResult))
        Marker133.cf54ef16e6b3b7f352c2a1b83ef85a4c5(CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Point(ResourceBlob.ReadInt32(192), ResourceBlob.ReadInt32(196)))
        StaticHolder097.cf54ef16e6b3b7f352c2a1b83ef85a4c5(CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), BlobStrings.ReadString(421))
        StaticHolder089.cf54ef16e6b3b7f352c2a1b83ef85a4c5(CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Size(ResourceBlob.ReadInt32(200), ResourceBlob.ReadInt32(204)))
        Marker108.cf54ef16e6b3b7f352c2a1b83ef85a4c5(CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), ResourceBlob.ReadInt32(208))
        ButtonTextSetter.cf54ef16e6b3b7f352c2a1b83ef85a4c5(CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), BlobStrings.ReadString(440))
        Marker116.cf54ef16e6b3b7f352c2a1b83ef85a4c5(CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), ResourceBlob.ReadInt32(212) <> 0)
        StaticHolder144.cf54ef16e6b3b7f352c2a1b83ef85a4c5(SeparatorLabelAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), CType(ResourceBlob.ReadInt32(216), System.Windows.Forms.AnchorStyles))
        Marker066.cf54ef16e6b3b7f352c2a1b83ef85a4c5(SeparatorLabelAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), CType(ResourceBlob.ReadInt32(220), System.Windows.Forms.BorderStyle))
        Marker133.cf54ef16e6b3b7f352c2a1b83ef85a4c5(SeparatorLabelAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Point(ResourceBlob.ReadInt32(224), ResourceBlob.ReadInt32(228)))
        StaticHolder097.cf54ef16e6b3b7f352c2a1b83ef85a4c5(SeparatorLabelAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), BlobStrings.ReadString(455))
        StaticHolder089.cf54ef16e6b3b7f352c2a1b83ef85a4c5(SeparatorLabelAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), New System.Drawing.Size(ResourceBlob.ReadInt32(232), ResourceBlob.ReadInt32(236)))
        Marker108.cf54ef16e6b3b7f352c2a1b83ef85a4c5(SeparatorLabelAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me), ResourceBlob.ReadInt32(240))
        StaticHolder119.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, OkButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me))
        Marker102.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, New System.Drawing.SizeF(ResourceBlob.ReadSingle(244), ResourceBlob.ReadSingle(248)))
        Marker098.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, CType(ResourceBlob.ReadInt32(252), System.Windows.Forms.AutoScaleMode))
        Marker054.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me))
        ClientSizeSetter.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, New System.Drawing.Size(ResourceBlob.ReadInt32(256), ResourceBlob.ReadInt32(260)))
        StaticHolder129.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, ResourceBlob.ReadInt32(264) <> 0)
        Marker044.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker135.cbd67f22f2849bcb91c2b70f9dc84d19b(Me), SeparatorLabelAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me))
        Marker044.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker135.cbd67f22f2849bcb91c2b70f9dc84d19b(Me), StaticHolder028.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me))
        Marker044.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker135.cbd67f22f2849bcb91c2b70f9dc84d19b(Me), Marker060.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me))
        Marker044.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker135.cbd67f22f2849bcb91c2b70f9dc84d19b(Me), OkButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me))
        Marker044.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Marker135.cbd67f22f2849bcb91c2b70f9dc84d19b(Me), CancelButtonAccessor.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me))
        StaticHolder097.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, BlobStrings.ReadString(480))
        StaticHolder081.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, CType(ResourceBlob.ReadInt32(268), System.Windows.Forms.FormStartPosition))
        Marker147.cf54ef16e6b3b7f352c2a1b83ef85a4c5(Me, BlobStrings.ReadString(513))
        TopMostSetter.cbd67f22f2849bcb91c2b70f9dc84d19b(Me, ResourceBlob.ReadInt32(272) <> 0)
        StaticHolder027.cbd67f22f2849bcb91c2b70f9dc84d19b(Me)
    End Sub
    Friend WithEvents lblPassword As Label
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents lblSeparator As Label
End Class
