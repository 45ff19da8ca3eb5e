<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class usrClient
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrClient))
        Me.PictureBox2 = New PictureBox()
        Me.GroupBox3 = New GroupBox()
        Me.lstGleich = New ListView()
        Me.ColumnHeader10 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader11 = CType(New ColumnHeader(), ColumnHeader)
        Me.txtInfo = New TextBox()
        Me.grpKurse = New GroupBox()
        Me.LstGleichKurs = New ListView()
        Me.ColumnHeader8 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader9 = CType(New ColumnHeader(), ColumnHeader)
        Me.txtInfo2 = New TextBox()
        Me.chbKurs = New CheckBox()
        Me.txt2 = New TextBox()
        Me.cmdOk = New Button()
        Me.pckDate = New DateTimePicker()
        Me.lstEingetragen = New ListView()
        Me.ColumnHeader1 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader3 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader2 = CType(New ColumnHeader(), ColumnHeader)
        Me.txt1 = New TextBox()
        Me.txt3 = New TextBox()
        Me.cmdGetout = New Button()
        Me.GroupBox4 = New GroupBox()
        Me.cmdAdmin = New Button()
        Me.GroupBox1 = New GroupBox()
        Me.PictureBox3 = New PictureBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.grpKurse.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(3, 794)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(805, 123)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 61
        Me.PictureBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.lstGleich)
        Me.GroupBox3.Controls.Add(Me.txtInfo)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(251, 479)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(279, 256)
        Me.GroupBox3.TabIndex = 49
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Studiengruppe"
        '
        'lstGleich
        '
        Me.lstGleich.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader10, Me.ColumnHeader11})
        Me.lstGleich.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstGleich.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstGleich.FullRowSelect = True
        Me.lstGleich.GridLines = True
        Me.lstGleich.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstGleich.HideSelection = False
        Me.lstGleich.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.lstGleich.Location = New System.Drawing.Point(3, 55)
        Me.lstGleich.Name = "lstGleich"
        Me.lstGleich.Size = New System.Drawing.Size(273, 198)
        Me.lstGleich.TabIndex = 21
        Me.lstGleich.UseCompatibleStateImageBehavior = False
        Me.lstGleich.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Name"
        Me.ColumnHeader10.Width = 70
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Sprachkurs"
        Me.ColumnHeader11.Width = 74
        '
        'txtInfo
        '
        Me.txtInfo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtInfo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo.Location = New System.Drawing.Point(3, 18)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.Size = New System.Drawing.Size(273, 31)
        Me.txtInfo.TabIndex = 20
        '
        'grpKurse
        '
        Me.grpKurse.BackColor = System.Drawing.Color.White
        Me.grpKurse.Controls.Add(Me.LstGleichKurs)
        Me.grpKurse.Controls.Add(Me.txtInfo2)
        Me.grpKurse.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpKurse.Location = New System.Drawing.Point(537, 479)
        Me.grpKurse.Name = "grpKurse"
        Me.grpKurse.Size = New System.Drawing.Size(271, 256)
        Me.grpKurse.TabIndex = 50
        Me.grpKurse.TabStop = False
        Me.grpKurse.Text = "Sprachkurs"
        '
        'LstGleichKurs
        '
        Me.LstGleichKurs.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.LstGleichKurs.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LstGleichKurs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8, Me.ColumnHeader9})
        Me.LstGleichKurs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstGleichKurs.FullRowSelect = True
        Me.LstGleichKurs.GridLines = True
        Me.LstGleichKurs.HideSelection = False
        Me.LstGleichKurs.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LstGleichKurs.Location = New System.Drawing.Point(3, 57)
        Me.LstGleichKurs.Name = "LstGleichKurs"
        Me.LstGleichKurs.Size = New System.Drawing.Size(265, 198)
        Me.LstGleichKurs.TabIndex = 21
        Me.LstGleichKurs.UseCompatibleStateImageBehavior = False
        Me.LstGleichKurs.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Name"
        Me.ColumnHeader8.Width = 70
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Gruppe"
        '
        'txtInfo2
        '
        Me.txtInfo2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtInfo2.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtInfo2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo2.Location = New System.Drawing.Point(3, 18)
        Me.txtInfo2.Multiline = True
        Me.txtInfo2.Name = "txtInfo2"
        Me.txtInfo2.Size = New System.Drawing.Size(265, 31)
        Me.txtInfo2.TabIndex = 20
        '
        'chbKurs
        '
        Me.chbKurs.AutoSize = True
        Me.chbKurs.Checked = True
        Me.chbKurs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbKurs.Location = New System.Drawing.Point(66, 132)
        Me.chbKurs.Name = "chbKurs"
        Me.chbKurs.Size = New System.Drawing.Size(145, 20)
        Me.chbKurs.TabIndex = 21
        Me.chbKurs.Text = "Inklusive Sprachkurs"
        Me.chbKurs.UseVisualStyleBackColor = True
        Me.chbKurs.Visible = False
        '
        'txt2
        '
        Me.txt2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt2.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt2.ForeColor = System.Drawing.Color.DimGray
        Me.txt2.Location = New System.Drawing.Point(3, 184)
        Me.txt2.Name = "txt2"
        Me.txt2.ReadOnly = True
        Me.txt2.Size = New System.Drawing.Size(398, 21)
        Me.txt2.TabIndex = 53
        Me.txt2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdOk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.Color.DimGray
        Me.cmdOk.Location = New System.Drawing.Point(66, 87)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(139, 27)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "Tag eintragen"
        Me.cmdOk.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'pckDate
        '
        Me.pckDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pckDate.CustomFormat = "dddd, d. MMMM yyyy"
        Me.pckDate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pckDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.pckDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pckDate.Location = New System.Drawing.Point(6, 52)
        Me.pckDate.Margin = New System.Windows.Forms.Padding(0)
        Me.pckDate.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.pckDate.MinDate = New Date(2014, 2, 10, 0, 0, 0, 0)
        Me.pckDate.Name = "pckDate"
        Me.pckDate.Size = New System.Drawing.Size(208, 21)
        Me.pckDate.TabIndex = 0
        Me.pckDate.Value = New Date(2025, 2, 7, 0, 0, 0, 0)
        '
        'lstEingetragen
        '
        Me.lstEingetragen.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2})
        Me.lstEingetragen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstEingetragen.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lstEingetragen.FullRowSelect = True
        Me.lstEingetragen.GridLines = True
        Me.lstEingetragen.HideSelection = False
        Me.lstEingetragen.Location = New System.Drawing.Point(3, 18)
        Me.lstEingetragen.Name = "lstEingetragen"
        Me.lstEingetragen.Size = New System.Drawing.Size(555, 237)
        Me.lstEingetragen.TabIndex = 0
        Me.lstEingetragen.UseCompatibleStateImageBehavior = False
        Me.lstEingetragen.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Tag"
        Me.ColumnHeader1.Width = 274
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Sprachkurs"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Status"
        Me.ColumnHeader2.Width = 271
        '
        'txt1
        '
        Me.txt1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt1.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1.ForeColor = System.Drawing.Color.DimGray
        Me.txt1.Location = New System.Drawing.Point(3, 150)
        Me.txt1.Name = "txt1"
        Me.txt1.ReadOnly = True
        Me.txt1.Size = New System.Drawing.Size(802, 21)
        Me.txt1.TabIndex = 52
        Me.txt1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt3
        '
        Me.txt3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt3.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt3.ForeColor = System.Drawing.Color.DimGray
        Me.txt3.Location = New System.Drawing.Point(407, 184)
        Me.txt3.Name = "txt3"
        Me.txt3.ReadOnly = True
        Me.txt3.Size = New System.Drawing.Size(398, 21)
        Me.txt3.TabIndex = 58
        Me.txt3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdGetout
        '
        Me.cmdGetout.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdGetout.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetout.ForeColor = System.Drawing.Color.DimGray
        Me.cmdGetout.Location = New System.Drawing.Point(16, 622)
        Me.cmdGetout.Name = "cmdGetout"
        Me.cmdGetout.Size = New System.Drawing.Size(201, 58)
        Me.cmdGetout.TabIndex = 57
        Me.cmdGetout.Text = "abmelden"
        Me.cmdGetout.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.lstEingetragen)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.GroupBox4.Location = New System.Drawing.Point(247, 217)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(561, 258)
        Me.GroupBox4.TabIndex = 56
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Eigenstudientage -  Bitte auf den Status achten"
        '
        'cmdAdmin
        '
        Me.cmdAdmin.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdAdmin.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdmin.ForeColor = System.Drawing.Color.DimGray
        Me.cmdAdmin.Location = New System.Drawing.Point(16, 558)
        Me.cmdAdmin.Name = "cmdAdmin"
        Me.cmdAdmin.Size = New System.Drawing.Size(201, 58)
        Me.cmdAdmin.TabIndex = 59
        Me.cmdAdmin.Text = "Admin"
        Me.cmdAdmin.UseVisualStyleBackColor = False
        Me.cmdAdmin.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.chbKurs)
        Me.GroupBox1.Controls.Add(Me.cmdOk)
        Me.GroupBox1.Controls.Add(Me.pckDate)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 217)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(238, 258)
        Me.GroupBox1.TabIndex = 54
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hier den Tag auswählen"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(3, 1)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(802, 141)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 62
        Me.PictureBox3.TabStop = False
        '
        'usrClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(811, 917)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpKurse)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.txt2)
        Me.Controls.Add(Me.txt1)
        Me.Controls.Add(Me.txt3)
        Me.Controls.Add(Me.cmdGetout)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cmdAdmin)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(842, 1000)
        Me.Name = "usrClient"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Est Student - Startseite"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpKurse.ResumeLayout(False)
        Me.grpKurse.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lstGleich As ListView
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents txtInfo As TextBox
    Friend WithEvents grpKurse As GroupBox
    Friend WithEvents LstGleichKurs As ListView
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents txtInfo2 As TextBox
    Friend WithEvents chbKurs As CheckBox
    Friend WithEvents txt2 As TextBox
    Friend WithEvents cmdOk As Button
    Friend WithEvents lstEingetragen As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents txt1 As TextBox
    Friend WithEvents txt3 As TextBox
    Friend WithEvents cmdGetout As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents cmdAdmin As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents PictureBox3 As PictureBox
    Public WithEvents pckDate As DateTimePicker
End Class
