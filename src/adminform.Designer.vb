<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class adminform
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lstStud = New ListView()
        Me.ColumnHeader1 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader2 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader3 = CType(New ColumnHeader(), ColumnHeader)
        Me.lstTage = New ListView()
        Me.ColumnHeader4 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader5 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader6 = CType(New ColumnHeader(), ColumnHeader)
        Me.pckDate2 = New DateTimePicker()
        Me.cmdOk = New Button()
        Me.chbKurs = New CheckBox()
        Me.txtInfo = New TextBox()
        Me.lstGleich = New ListView()
        Me.ColumnHeader7 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader8 = CType(New ColumnHeader(), ColumnHeader)
        Me.txtInfo2 = New TextBox()
        Me.LstGleichKurs = New ListView()
        Me.ColumnHeader9 = CType(New ColumnHeader(), ColumnHeader)
        Me.ColumnHeader10 = CType(New ColumnHeader(), ColumnHeader)
        Me.cmdZurueck = New Button()
        Me.SuspendLayout()
        '
        'lstStud
        '
        Me.lstStud.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstStud.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lstStud.FullRowSelect = True
        Me.lstStud.GridLines = True
        Me.lstStud.HideSelection = False
        Me.lstStud.Location = New System.Drawing.Point(3, 3)
        Me.lstStud.MultiSelect = False
        Me.lstStud.Name = "lstStud"
        Me.lstStud.Size = New System.Drawing.Size(300, 300)
        Me.lstStud.TabIndex = 0
        Me.lstStud.UseCompatibleStateImageBehavior = False
        Me.lstStud.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name, Vorname"
        Me.ColumnHeader1.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Matrikelnummer"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "stud_id"
        Me.ColumnHeader3.Width = 45
        '
        'lstTage
        '
        Me.lstTage.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lstTage.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lstTage.FullRowSelect = True
        Me.lstTage.GridLines = True
        Me.lstTage.Location = New System.Drawing.Point(309, 80)
        Me.lstTage.Name = "lstTage"
        Me.lstTage.Size = New System.Drawing.Size(500, 223)
        Me.lstTage.TabIndex = 3
        Me.lstTage.UseCompatibleStateImageBehavior = False
        Me.lstTage.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Tag"
        Me.ColumnHeader4.Width = 200
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Sprachkurs"
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Status"
        Me.ColumnHeader6.Width = 190
        '
        'pckDate2
        '
        Me.pckDate2.CustomFormat = "dddd, d. MMMM yyyy"
        Me.pckDate2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.pckDate2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.pckDate2.Location = New System.Drawing.Point(309, 12)
        Me.pckDate2.Name = "pckDate2"
        Me.pckDate2.Size = New System.Drawing.Size(208, 21)
        Me.pckDate2.TabIndex = 1
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdOk.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cmdOk.ForeColor = System.Drawing.Color.DimGray
        Me.cmdOk.Location = New System.Drawing.Point(309, 42)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(139, 27)
        Me.cmdOk.TabIndex = 2
        Me.cmdOk.Text = "Tag eintragen"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'chbKurs
        '
        Me.chbKurs.Checked = True
        Me.chbKurs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbKurs.Location = New System.Drawing.Point(460, 46)
        Me.chbKurs.Name = "chbKurs"
        Me.chbKurs.Text = "Inklusive Sprachkurs"
        Me.chbKurs.Visible = False
        '
        'txtInfo
        '
        Me.txtInfo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtInfo.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtInfo.Location = New System.Drawing.Point(3, 309)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.Size = New System.Drawing.Size(400, 31)
        Me.txtInfo.TabIndex = 4
        '
        'lstGleich
        '
        Me.lstGleich.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lstGleich.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lstGleich.GridLines = True
        Me.lstGleich.Location = New System.Drawing.Point(3, 346)
        Me.lstGleich.Name = "lstGleich"
        Me.lstGleich.Size = New System.Drawing.Size(400, 198)
        Me.lstGleich.TabIndex = 5
        Me.lstGleich.UseCompatibleStateImageBehavior = False
        Me.lstGleich.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Name"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Sprachkurs"
        '
        'txtInfo2
        '
        Me.txtInfo2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtInfo2.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtInfo2.Location = New System.Drawing.Point(409, 309)
        Me.txtInfo2.Multiline = True
        Me.txtInfo2.Name = "txtInfo2"
        Me.txtInfo2.Size = New System.Drawing.Size(400, 31)
        Me.txtInfo2.TabIndex = 6
        '
        'LstGleichKurs
        '
        Me.LstGleichKurs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader10})
        Me.LstGleichKurs.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.LstGleichKurs.GridLines = True
        Me.LstGleichKurs.Location = New System.Drawing.Point(409, 346)
        Me.LstGleichKurs.Name = "LstGleichKurs"
        Me.LstGleichKurs.Size = New System.Drawing.Size(400, 198)
        Me.LstGleichKurs.TabIndex = 7
        Me.LstGleichKurs.UseCompatibleStateImageBehavior = False
        Me.LstGleichKurs.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Name"
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Gruppe"
        '
        'cmdZurueck
        '
        Me.cmdZurueck.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdZurueck.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdZurueck.ForeColor = System.Drawing.Color.DimGray
        Me.cmdZurueck.Location = New System.Drawing.Point(3, 550)
        Me.cmdZurueck.Name = "cmdZurueck"
        Me.cmdZurueck.Size = New System.Drawing.Size(201, 40)
        Me.cmdZurueck.TabIndex = 8
        Me.cmdZurueck.Text = "zurück"
        Me.cmdZurueck.UseVisualStyleBackColor = False
        '
        'adminform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(812, 594)
        Me.ControlBox = False
        Me.Controls.Add(Me.lstStud)
        Me.Controls.Add(Me.pckDate2)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.chbKurs)
        Me.Controls.Add(Me.lstTage)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.lstGleich)
        Me.Controls.Add(Me.txtInfo2)
        Me.Controls.Add(Me.LstGleichKurs)
        Me.Controls.Add(Me.cmdZurueck)
        Me.Name = "adminform"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Est Student - Admin"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lstStud As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents lstTage As ListView
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Public WithEvents pckDate2 As DateTimePicker
    Friend WithEvents cmdOk As Button
    Friend WithEvents chbKurs As CheckBox
    Friend WithEvents txtInfo As TextBox
    Friend WithEvents lstGleich As ListView
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents txtInfo2 As TextBox
    Friend WithEvents LstGleichKurs As ListView
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents cmdZurueck As Button
End Class
