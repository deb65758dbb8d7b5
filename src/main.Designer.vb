<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Me.lbl_1 = New System.Windows.Forms.Label
        Me.txt_filepath = New System.Windows.Forms.TextBox
        Me.btn_browse = New System.Windows.Forms.Button
        Me.lbl_2 = New System.Windows.Forms.Label
        Me.cmb_format = New System.Windows.Forms.ComboBox
        Me.cmb_quality = New System.Windows.Forms.ComboBox
        Me.lbl_3 = New System.Windows.Forms.Label
        Me.btn_browsefiles = New System.Windows.Forms.Button
        Me.btn_detectformats = New System.Windows.Forms.Button
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.link_settings = New System.Windows.Forms.LinkLabel
        Me.rtxt_1 = New System.Windows.Forms.RichTextBox
        Me.rtxt_2 = New System.Windows.Forms.RichTextBox
        Me.btn_download = New System.Windows.Forms.Button
        Me.panel_links = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.vidtitle = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.btn_convert = New System.Windows.Forms.Button
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.plzwait = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.VisualStyler1 = New SkinSoft.VisualStyler.VisualStyler(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.cmb_images = New System.Windows.Forms.ComboBox
        Me.cmb_links = New System.Windows.Forms.ComboBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.img_settings = New System.Windows.Forms.PictureBox
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.panel_links.SuspendLayout()
        CType(Me.VisualStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_settings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_1
        '
        Me.lbl_1.AutoSize = True
        Me.lbl_1.Location = New System.Drawing.Point(6, 9)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(222, 13)
        Me.lbl_1.TabIndex = 0
        Me.lbl_1.Text = "Enter a Online Video URL or select a local file"
        '
        'txt_filepath
        '
        Me.txt_filepath.Location = New System.Drawing.Point(9, 25)
        Me.txt_filepath.Name = "txt_filepath"
        Me.txt_filepath.Size = New System.Drawing.Size(395, 20)
        Me.txt_filepath.TabIndex = 1
        '
        'btn_browse
        '
        Me.btn_browse.Location = New System.Drawing.Point(408, 25)
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Size = New System.Drawing.Size(48, 20)
        Me.btn_browse.TabIndex = 2
        Me.btn_browse.Text = "..."
        Me.btn_browse.UseVisualStyleBackColor = True
        '
        'lbl_2
        '
        Me.lbl_2.AutoSize = True
        Me.lbl_2.Location = New System.Drawing.Point(6, 48)
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Size = New System.Drawing.Size(71, 13)
        Me.lbl_2.TabIndex = 3
        Me.lbl_2.Text = "Output format"
        '
        'cmb_format
        '
        Me.cmb_format.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_format.FormattingEnabled = True
        Me.cmb_format.Items.AddRange(New Object() {"MP3-player (audio only)", "XVid MPEG-4 (AVI)", "Windows Media Video (V.7 WMV)", "Mobile phone (H.263 3GP)", "Mobile phone (H.263 MP4)", "PSP video (MPEG-4 MP4)", "iPhone4 video (H.264 MP4)", "iPad video (H.264 MP4)", "No conversion"})
        Me.cmb_format.Location = New System.Drawing.Point(9, 64)
        Me.cmb_format.Name = "cmb_format"
        Me.cmb_format.Size = New System.Drawing.Size(271, 21)
        Me.cmb_format.TabIndex = 4
        '
        'cmb_quality
        '
        Me.cmb_quality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_quality.Enabled = False
        Me.cmb_quality.FormattingEnabled = True
        Me.cmb_quality.Location = New System.Drawing.Point(286, 64)
        Me.cmb_quality.Name = "cmb_quality"
        Me.cmb_quality.Size = New System.Drawing.Size(172, 21)
        Me.cmb_quality.TabIndex = 5
        '
        'lbl_3
        '
        Me.lbl_3.AutoSize = True
        Me.lbl_3.Location = New System.Drawing.Point(283, 48)
        Me.lbl_3.Name = "lbl_3"
        Me.lbl_3.Size = New System.Drawing.Size(80, 13)
        Me.lbl_3.TabIndex = 6
        Me.lbl_3.Text = "Prefered quality"
        '
        'btn_browsefiles
        '
        Me.btn_browsefiles.Location = New System.Drawing.Point(205, 94)
        Me.btn_browsefiles.Name = "btn_browsefiles"
        Me.btn_browsefiles.Size = New System.Drawing.Size(75, 23)
        Me.btn_browsefiles.TabIndex = 7
        Me.btn_browsefiles.Text = "Show Files..."
        Me.btn_browsefiles.UseVisualStyleBackColor = True
        '
        'btn_detectformats
        '
        Me.btn_detectformats.BackColor = System.Drawing.Color.Transparent
        Me.btn_detectformats.Location = New System.Drawing.Point(377, 94)
        Me.btn_detectformats.Name = "btn_detectformats"
        Me.btn_detectformats.Size = New System.Drawing.Size(81, 23)
        Me.btn_detectformats.TabIndex = 8
        Me.btn_detectformats.Text = "Check File"
        Me.btn_detectformats.UseVisualStyleBackColor = False
        '
        'ofd
        '
        Me.ofd.Filter = "flv|*.flv|mp4|*.mp4|m4p|*.m4p|wmv|*.wmv"
        '
        'link_settings
        '
        Me.link_settings.AutoSize = True
        Me.link_settings.BackColor = System.Drawing.Color.Transparent
        Me.link_settings.Location = New System.Drawing.Point(60, 98)
        Me.link_settings.Name = "link_settings"
        Me.link_settings.Size = New System.Drawing.Size(45, 13)
        Me.link_settings.TabIndex = 9
        Me.link_settings.TabStop = True
        Me.link_settings.Text = "Settings"
        '
        'rtxt_1
        '
        Me.rtxt_1.BackColor = System.Drawing.SystemColors.Window
        Me.rtxt_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rtxt_1.Location = New System.Drawing.Point(27, 302)
        Me.rtxt_1.Name = "rtxt_1"
        Me.rtxt_1.Size = New System.Drawing.Size(370, 30)
        Me.rtxt_1.TabIndex = 11
        Me.rtxt_1.Text = ""
        Me.rtxt_1.Visible = False
        '
        'rtxt_2
        '
        Me.rtxt_2.BackColor = System.Drawing.SystemColors.Window
        Me.rtxt_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.rtxt_2.Location = New System.Drawing.Point(403, 266)
        Me.rtxt_2.Name = "rtxt_2"
        Me.rtxt_2.Size = New System.Drawing.Size(292, 254)
        Me.rtxt_2.TabIndex = 12
        Me.rtxt_2.Text = ""
        Me.rtxt_2.Visible = False
        '
        'btn_download
        '
        Me.btn_download.Enabled = False
        Me.btn_download.Location = New System.Drawing.Point(286, 95)
        Me.btn_download.Name = "btn_download"
        Me.btn_download.Size = New System.Drawing.Size(85, 22)
        Me.btn_download.TabIndex = 13
        Me.btn_download.Text = "Download"
        Me.btn_download.UseVisualStyleBackColor = True
        '
        'panel_links
        '
        Me.panel_links.Controls.Add(Me.Label11)
        Me.panel_links.Controls.Add(Me.vidtitle)
        Me.panel_links.Controls.Add(Me.Label10)
        Me.panel_links.Controls.Add(Me.Label9)
        Me.panel_links.Controls.Add(Me.Label8)
        Me.panel_links.Controls.Add(Me.Label7)
        Me.panel_links.Controls.Add(Me.Label6)
        Me.panel_links.Controls.Add(Me.Label5)
        Me.panel_links.Controls.Add(Me.Label4)
        Me.panel_links.Controls.Add(Me.Label3)
        Me.panel_links.Controls.Add(Me.Label2)
        Me.panel_links.Controls.Add(Me.Label1)
        Me.panel_links.Location = New System.Drawing.Point(45, 338)
        Me.panel_links.Name = "panel_links"
        Me.panel_links.Size = New System.Drawing.Size(348, 513)
        Me.panel_links.TabIndex = 14
        Me.panel_links.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(92, 157)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Label11"
        '
        'vidtitle
        '
        Me.vidtitle.AutoSize = True
        Me.vidtitle.Location = New System.Drawing.Point(13, 14)
        Me.vidtitle.Name = "vidtitle"
        Me.vidtitle.Size = New System.Drawing.Size(16, 13)
        Me.vidtitle.TabIndex = 15
        Me.vidtitle.Text = "..."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(85, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Label10"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(77, 131)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Label9"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(69, 118)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Label8"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(61, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Label7"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(53, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(45, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(37, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(122, 98)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(35, 13)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "About"
        '
        'btn_convert
        '
        Me.btn_convert.Location = New System.Drawing.Point(286, 95)
        Me.btn_convert.Name = "btn_convert"
        Me.btn_convert.Size = New System.Drawing.Size(85, 22)
        Me.btn_convert.TabIndex = 21
        Me.btn_convert.Text = "Convert"
        Me.btn_convert.UseVisualStyleBackColor = True
        Me.btn_convert.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(27, 266)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(50, 47)
        Me.WebBrowser1.TabIndex = 22
        Me.WebBrowser1.Visible = False
        '
        'plzwait
        '
        Me.plzwait.AutoSize = True
        Me.plzwait.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.plzwait.Location = New System.Drawing.Point(379, 113)
        Me.plzwait.Name = "plzwait"
        Me.plzwait.Size = New System.Drawing.Size(14, 12)
        Me.plzwait.TabIndex = 23
        Me.plzwait.Text = "..."
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Location = New System.Drawing.Point(177, 48)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(103, 13)
        Me.LinkLabel2.TabIndex = 24
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Supported Websites"
        '
        'VisualStyler1
        '
        Me.VisualStyler1.License = CType(resources.GetObject("VisualStyler1.License"), SkinSoft.VisualStyler.Licensing.VisualStylerLicense)
        Me.VisualStyler1.ShadowStyle = SkinSoft.VisualStyler.ShadowStyle.BottomRightShadow
        Me.VisualStyler1.ToolStripStyle = SkinSoft.VisualStyler.ToolStripRenderStyle.RoundedEdge
        Me.VisualStyler1.LoadVisualStyle(Nothing, "Office2007 (Black).vssf")
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"https://images.example/banners/1.png", "https://images.example/banners/2.png", "https://images.example/banners/3.png"})
        Me.ComboBox1.Location = New System.Drawing.Point(286, 254)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(30, 21)
        Me.ComboBox1.TabIndex = 26
        Me.ComboBox1.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 30000
        '
        'cmb_images
        '
        Me.cmb_images.FormattingEnabled = True
        Me.cmb_images.Location = New System.Drawing.Point(313, 204)
        Me.cmb_images.Name = "cmb_images"
        Me.cmb_images.Size = New System.Drawing.Size(121, 21)
        Me.cmb_images.TabIndex = 27
        Me.cmb_images.Visible = False
        '
        'cmb_links
        '
        Me.cmb_links.FormattingEnabled = True
        Me.cmb_links.Location = New System.Drawing.Point(159, 204)
        Me.cmb_links.Name = "cmb_links"
        Me.cmb_links.Size = New System.Drawing.Size(121, 21)
        Me.cmb_links.TabIndex = 28
        Me.cmb_links.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.White
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Image = My.Resources.Resources.alertpay
        Me.PictureBox3.Location = New System.Drawing.Point(3, 127)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(460, 50)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 25
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox4.Image = My.Resources.Resources.Facebook_64
        Me.PictureBox4.Location = New System.Drawing.Point(9, 94)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(25, 22)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 20
        Me.PictureBox4.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = My.Resources.Resources.update
        Me.PictureBox2.Location = New System.Drawing.Point(159, 100)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(39, 11)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 18
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.about
        Me.PictureBox1.Location = New System.Drawing.Point(107, 97)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'img_settings
        '
        Me.img_settings.Image = My.Resources.Resources.settings
        Me.img_settings.Location = New System.Drawing.Point(45, 97)
        Me.img_settings.Name = "img_settings"
        Me.img_settings.Size = New System.Drawing.Size(16, 16)
        Me.img_settings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.img_settings.TabIndex = 10
        Me.img_settings.TabStop = False
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(98, 48)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(78, 13)
        Me.LinkLabel3.TabIndex = 29
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Error Reporting"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel4.Location = New System.Drawing.Point(412, 7)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(42, 13)
        Me.LinkLabel4.TabIndex = 30
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Donate"
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 178)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.cmb_links)
        Me.Controls.Add(Me.cmb_images)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.panel_links)
        Me.Controls.Add(Me.btn_download)
        Me.Controls.Add(Me.rtxt_1)
        Me.Controls.Add(Me.rtxt_2)
        Me.Controls.Add(Me.img_settings)
        Me.Controls.Add(Me.link_settings)
        Me.Controls.Add(Me.btn_detectformats)
        Me.Controls.Add(Me.btn_browsefiles)
        Me.Controls.Add(Me.lbl_3)
        Me.Controls.Add(Me.cmb_quality)
        Me.Controls.Add(Me.cmb_format)
        Me.Controls.Add(Me.lbl_2)
        Me.Controls.Add(Me.btn_browse)
        Me.Controls.Add(Me.txt_filepath)
        Me.Controls.Add(Me.lbl_1)
        Me.Controls.Add(Me.btn_convert)
        Me.Controls.Add(Me.plzwait)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "main"
        Me.Text = "Video Downloader and Converter"
        Me.panel_links.ResumeLayout(False)
        Me.panel_links.PerformLayout()
        CType(Me.VisualStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_settings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_1 As System.Windows.Forms.Label
    Friend WithEvents txt_filepath As System.Windows.Forms.TextBox
    Friend WithEvents btn_browse As System.Windows.Forms.Button
    Friend WithEvents lbl_2 As System.Windows.Forms.Label
    Friend WithEvents cmb_format As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_quality As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_3 As System.Windows.Forms.Label
    Friend WithEvents btn_browsefiles As System.Windows.Forms.Button
    Friend WithEvents btn_detectformats As System.Windows.Forms.Button
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents link_settings As System.Windows.Forms.LinkLabel
    Friend WithEvents img_settings As System.Windows.Forms.PictureBox
    Friend WithEvents rtxt_1 As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxt_2 As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_download As System.Windows.Forms.Button
    Friend WithEvents panel_links As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents vidtitle As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_convert As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents plzwait As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents VisualStyler1 As SkinSoft.VisualStyler.VisualStyler
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents cmb_images As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_links As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel

End Class
