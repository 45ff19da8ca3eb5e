<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class usrLogin1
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
        Me.lblMatrikel = New Label()
        Me.txtMatrikel = New TextBox()
        Me.cmdLogin = New Button()
        Me.SuspendLayout()
        '
        'lblMatrikel
        '
        Me.lblMatrikel.AutoSize = True
        Me.lblMatrikel.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lblMatrikel.Location = New System.Drawing.Point(12, 18)
        Me.lblMatrikel.Name = "lblMatrikel"
        Me.lblMatrikel.Text = "Matrikelnummer:"
        '
        'txtMatrikel
        '
        Me.txtMatrikel.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.txtMatrikel.Location = New System.Drawing.Point(130, 15)
        Me.txtMatrikel.Name = "txtMatrikel"
        Me.txtMatrikel.Size = New System.Drawing.Size(140, 22)
        Me.txtMatrikel.TabIndex = 0
        '
        'cmdLogin
        '
        Me.cmdLogin.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdLogin.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cmdLogin.ForeColor = System.Drawing.Color.DimGray
        Me.cmdLogin.Location = New System.Drawing.Point(130, 50)
        Me.cmdLogin.Name = "cmdLogin"
        Me.cmdLogin.Size = New System.Drawing.Size(140, 27)
        Me.cmdLogin.TabIndex = 1
        Me.cmdLogin.Text = "anmelden"
        Me.cmdLogin.UseVisualStyleBackColor = False
        '
        'usrLogin1
        '
        Me.AcceptButton = Me.cmdLogin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(290, 92)
        Me.Controls.Add(Me.lblMatrikel)
        Me.Controls.Add(Me.txtMatrikel)
        Me.Controls.Add(Me.cmdLogin)
        Me.Name = "usrLogin1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Est Student - Anmeldung"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMatrikel As Label
    Friend WithEvents txtMatrikel As TextBox
    Friend WithEvents cmdLogin As Button
End Class
