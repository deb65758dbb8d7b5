<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class about
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.img_logo = New System.Windows.Forms.PictureBox
        Me.lbl_product = New System.Windows.Forms.Label
        Me.lbl_version = New System.Windows.Forms.Label
        CType(Me.img_logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'img_logo
        '
        Me.img_logo.Image = My.Resources.Resources.logo
        Me.img_logo.Location = New System.Drawing.Point(12, 12)
        Me.img_logo.Name = "img_logo"
        Me.img_logo.Size = New System.Drawing.Size(128, 128)
        Me.img_logo.TabIndex = 0
        Me.img_logo.TabStop = False
        '
        'lbl_product
        '
        Me.lbl_product.AutoSize = True
        Me.lbl_product.Location = New System.Drawing.Point(150, 50)
        Me.lbl_product.Name = "lbl_product"
        Me.lbl_product.TabIndex = 1
        '
        'lbl_version
        '
        Me.lbl_version.AutoSize = True
        Me.lbl_version.Location = New System.Drawing.Point(150, 75)
        Me.lbl_version.Name = "lbl_version"
        Me.lbl_version.TabIndex = 2
        '
        'about
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 152)
        Me.Controls.Add(Me.img_logo)
        Me.Controls.Add(Me.lbl_product)
        Me.Controls.Add(Me.lbl_version)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "about"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        CType(Me.img_logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents img_logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_product As System.Windows.Forms.Label
    Friend WithEvents lbl_version As System.Windows.Forms.Label
End Class
