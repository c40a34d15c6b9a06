<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DualMonitorDisplay
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DualMonitorDisplay))
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Video_grp = New System.Windows.Forms.GroupBox()
        Me.local_Picture_btn = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Picture_Auswahl = New System.Windows.Forms.ComboBox()
        Me.Video_Auswahl = New System.Windows.Forms.ComboBox()
        Me.Anzeige = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Video_grp.SuspendLayout()
        CType(Me.Anzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer
        '
        Me.Timer.Enabled = True
        Me.Timer.Interval = 3000
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.Color.White
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(12, 330)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(310, 36)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "Dual-Monitor-Display"
        '
        'Video_grp
        '
        Me.Video_grp.BackColor = System.Drawing.SystemColors.Highlight
        Me.Video_grp.Controls.Add(Me.local_Picture_btn)
        Me.Video_grp.Controls.Add(Me.Label2)
        Me.Video_grp.Controls.Add(Me.Label1)
        Me.Video_grp.Controls.Add(Me.Picture_Auswahl)
        Me.Video_grp.Controls.Add(Me.Video_Auswahl)
        Me.Video_grp.Location = New System.Drawing.Point(1, 1)
        Me.Video_grp.Name = "Video_grp"
        Me.Video_grp.Size = New System.Drawing.Size(458, 63)
        Me.Video_grp.TabIndex = 9
        Me.Video_grp.TabStop = False
        Me.Video_grp.Text = "Video"
        '
        'local_Picture_btn
        '
        Me.local_Picture_btn.Image = Global.DualMonitorDisplay.My.Resources.Resources.CP_10
        Me.local_Picture_btn.Location = New System.Drawing.Point(401, 12)
        Me.local_Picture_btn.Name = "local_Picture_btn"
        Me.local_Picture_btn.Size = New System.Drawing.Size(47, 45)
        Me.local_Picture_btn.TabIndex = 10
        Me.local_Picture_btn.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(197, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Picture on Device"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Video on Device"
        '
        'Picture_Auswahl
        '
        Me.Picture_Auswahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture_Auswahl.FormattingEnabled = True
        Me.Picture_Auswahl.Location = New System.Drawing.Point(200, 28)
        Me.Picture_Auswahl.Name = "Picture_Auswahl"
        Me.Picture_Auswahl.Size = New System.Drawing.Size(195, 28)
        Me.Picture_Auswahl.Sorted = True
        Me.Picture_Auswahl.TabIndex = 7
        '
        'Video_Auswahl
        '
        Me.Video_Auswahl.BackColor = System.Drawing.SystemColors.Window
        Me.Video_Auswahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Video_Auswahl.FormattingEnabled = True
        Me.Video_Auswahl.Location = New System.Drawing.Point(9, 28)
        Me.Video_Auswahl.Name = "Video_Auswahl"
        Me.Video_Auswahl.Size = New System.Drawing.Size(185, 28)
        Me.Video_Auswahl.Sorted = True
        Me.Video_Auswahl.TabIndex = 5
        '
        'Anzeige
        '
        Me.Anzeige.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Anzeige.Image = Global.DualMonitorDisplay.My.Resources.Resources.Renrotor_Logo_2009_cut_
        Me.Anzeige.Location = New System.Drawing.Point(32, 29)
        Me.Anzeige.Name = "Anzeige"
        Me.Anzeige.Size = New System.Drawing.Size(375, 250)
        Me.Anzeige.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Anzeige.TabIndex = 0
        Me.Anzeige.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'DualMonitorDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(590, 396)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Video_grp)
        Me.Controls.Add(Me.Anzeige)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DualMonitorDisplay"
        Me.Text = "Renrotor Dual-Monitor-Display"
        Me.Video_grp.ResumeLayout(False)
        Me.Video_grp.PerformLayout()
        CType(Me.Anzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Anzeige As System.Windows.Forms.PictureBox
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents Video_grp As System.Windows.Forms.GroupBox
    Friend WithEvents Picture_Auswahl As System.Windows.Forms.ComboBox
    Friend WithEvents Video_Auswahl As System.Windows.Forms.ComboBox
    Friend WithEvents local_Picture_btn As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
