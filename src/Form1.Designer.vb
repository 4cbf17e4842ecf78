<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.buttGPS_Com = New System.Windows.Forms.Button()
        Me.ComPort_GPS = New System.Windows.Forms.ComboBox()
        Me.ComPort_Alarm = New System.Windows.Forms.ComboBox()
        Me.buttAlarm_Com = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.buttGPS_Snd = New System.Windows.Forms.Button()
        Me.buttAlarm_Snd = New System.Windows.Forms.Button()
        Me.lablGpsRcv = New System.Windows.Forms.Label()
        Me.lablAlarmRcv = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblDvcIP = New System.Windows.Forms.Label()
        Me.buttReadDvcIP = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtIPlsb = New System.Windows.Forms.TextBox()
        Me.txtIPmsb = New System.Windows.Forms.TextBox()
        Me.txtIP3 = New System.Windows.Forms.TextBox()
        Me.txtIP2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'buttGPS_Com
        '
        Me.buttGPS_Com.FlatAppearance.BorderSize = 5
        Me.buttGPS_Com.Location = New System.Drawing.Point(3, 43)
        Me.buttGPS_Com.Name = "buttGPS_Com"
        Me.buttGPS_Com.Size = New System.Drawing.Size(182, 23)
        Me.buttGPS_Com.TabIndex = 0
        Me.buttGPS_Com.Text = "Com1"
        Me.buttGPS_Com.UseVisualStyleBackColor = True
        '
        'ComPort_GPS
        '
        Me.ComPort_GPS.FormattingEnabled = True
        Me.ComPort_GPS.Location = New System.Drawing.Point(3, 16)
        Me.ComPort_GPS.Name = "ComPort_GPS"
        Me.ComPort_GPS.Size = New System.Drawing.Size(182, 21)
        Me.ComPort_GPS.TabIndex = 1
        '
        'ComPort_Alarm
        '
        Me.ComPort_Alarm.FormattingEnabled = True
        Me.ComPort_Alarm.Location = New System.Drawing.Point(3, 16)
        Me.ComPort_Alarm.Name = "ComPort_Alarm"
        Me.ComPort_Alarm.Size = New System.Drawing.Size(180, 21)
        Me.ComPort_Alarm.TabIndex = 3
        '
        'buttAlarm_Com
        '
        Me.buttAlarm_Com.FlatAppearance.BorderSize = 5
        Me.buttAlarm_Com.Location = New System.Drawing.Point(3, 43)
        Me.buttAlarm_Com.Name = "buttAlarm_Com"
        Me.buttAlarm_Com.Size = New System.Drawing.Size(180, 23)
        Me.buttAlarm_Com.TabIndex = 2
        Me.buttAlarm_Com.Text = "Com2"
        Me.buttAlarm_Com.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "GPS ComPort:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Alarm ComPort:"
        '
        'buttGPS_Snd
        '
        Me.buttGPS_Snd.BackColor = System.Drawing.Color.Black
        Me.buttGPS_Snd.FlatAppearance.BorderSize = 5
        Me.buttGPS_Snd.ForeColor = System.Drawing.Color.Gold
        Me.buttGPS_Snd.Location = New System.Drawing.Point(3, 72)
        Me.buttGPS_Snd.Name = "buttGPS_Snd"
        Me.buttGPS_Snd.Size = New System.Drawing.Size(182, 23)
        Me.buttGPS_Snd.TabIndex = 9
        Me.buttGPS_Snd.Text = "GPS to ALLEDEX2"
        Me.buttGPS_Snd.UseVisualStyleBackColor = False
        '
        'buttAlarm_Snd
        '
        Me.buttAlarm_Snd.BackColor = System.Drawing.Color.Black
        Me.buttAlarm_Snd.FlatAppearance.BorderSize = 5
        Me.buttAlarm_Snd.ForeColor = System.Drawing.Color.Gold
        Me.buttAlarm_Snd.Location = New System.Drawing.Point(3, 72)
        Me.buttAlarm_Snd.Name = "buttAlarm_Snd"
        Me.buttAlarm_Snd.Size = New System.Drawing.Size(180, 23)
        Me.buttAlarm_Snd.TabIndex = 13
        Me.buttAlarm_Snd.Text = "Alarm to ALLEDEX2"
        Me.buttAlarm_Snd.UseVisualStyleBackColor = False
        '
        'lablGpsRcv
        '
        Me.lablGpsRcv.BackColor = System.Drawing.Color.Gainsboro
        Me.lablGpsRcv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lablGpsRcv.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lablGpsRcv.ForeColor = System.Drawing.Color.Red
        Me.lablGpsRcv.Location = New System.Drawing.Point(3, 98)
        Me.lablGpsRcv.Name = "lablGpsRcv"
        Me.lablGpsRcv.Size = New System.Drawing.Size(180, 44)
        Me.lablGpsRcv.TabIndex = 14
        Me.lablGpsRcv.Text = "-"
        Me.lablGpsRcv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lablAlarmRcv
        '
        Me.lablAlarmRcv.BackColor = System.Drawing.Color.Gainsboro
        Me.lablAlarmRcv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lablAlarmRcv.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lablAlarmRcv.ForeColor = System.Drawing.Color.Red
        Me.lablAlarmRcv.Location = New System.Drawing.Point(3, 98)
        Me.lablAlarmRcv.Name = "lablAlarmRcv"
        Me.lablAlarmRcv.Size = New System.Drawing.Size(182, 44)
        Me.lablAlarmRcv.TabIndex = 15
        Me.lablAlarmRcv.Text = "-"
        Me.lablAlarmRcv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        '
        'lblDvcIP
        '
        Me.lblDvcIP.BackColor = System.Drawing.Color.Gainsboro
        Me.lblDvcIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDvcIP.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDvcIP.ForeColor = System.Drawing.Color.Red
        Me.lblDvcIP.Location = New System.Drawing.Point(115, 3)
        Me.lblDvcIP.Name = "lblDvcIP"
        Me.lblDvcIP.Size = New System.Drawing.Size(267, 47)
        Me.lblDvcIP.TabIndex = 16
        Me.lblDvcIP.Text = "dvcIP : -"
        Me.lblDvcIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'buttReadDvcIP
        '
        Me.buttReadDvcIP.BackColor = System.Drawing.Color.Black
        Me.buttReadDvcIP.FlatAppearance.BorderSize = 5
        Me.buttReadDvcIP.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttReadDvcIP.ForeColor = System.Drawing.Color.Gold
        Me.buttReadDvcIP.Location = New System.Drawing.Point(3, 5)
        Me.buttReadDvcIP.Name = "buttReadDvcIP"
        Me.buttReadDvcIP.Size = New System.Drawing.Size(105, 47)
        Me.buttReadDvcIP.TabIndex = 17
        Me.buttReadDvcIP.Text = "Read dvcIP"
        Me.buttReadDvcIP.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ComPort_GPS)
        Me.Panel1.Controls.Add(Me.buttGPS_Com)
        Me.Panel1.Controls.Add(Me.buttGPS_Snd)
        Me.Panel1.Controls.Add(Me.lablAlarmRcv)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(193, 153)
        Me.Panel1.TabIndex = 19
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.ComPort_Alarm)
        Me.Panel2.Controls.Add(Me.buttAlarm_Com)
        Me.Panel2.Controls.Add(Me.buttAlarm_Snd)
        Me.Panel2.Controls.Add(Me.lablGpsRcv)
        Me.Panel2.Location = New System.Drawing.Point(211, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(194, 153)
        Me.Panel2.TabIndex = 20
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.buttReadDvcIP)
        Me.Panel3.Controls.Add(Me.lblDvcIP)
        Me.Panel3.Location = New System.Drawing.Point(12, 274)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(393, 60)
        Me.Panel3.TabIndex = 21
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.txtIPlsb)
        Me.Panel4.Controls.Add(Me.txtIPmsb)
        Me.Panel4.Controls.Add(Me.txtIP3)
        Me.Panel4.Controls.Add(Me.txtIP2)
        Me.Panel4.Location = New System.Drawing.Point(12, 171)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(393, 97)
        Me.Panel4.TabIndex = 33
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(298, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "IP_Lsb (1-255)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(206, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "IP_3 (1-255)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(111, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "IP_2 (A-Z)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "IP_Msb (A-Z)"
        '
        'txtIPlsb
        '
        Me.txtIPlsb.Location = New System.Drawing.Point(295, 64)
        Me.txtIPlsb.Name = "txtIPlsb"
        Me.txtIPlsb.Size = New System.Drawing.Size(87, 21)
        Me.txtIPlsb.TabIndex = 31
        '
        'txtIPmsb
        '
        Me.txtIPmsb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIPmsb.Location = New System.Drawing.Point(1, 64)
        Me.txtIPmsb.Name = "txtIPmsb"
        Me.txtIPmsb.Size = New System.Drawing.Size(87, 21)
        Me.txtIPmsb.TabIndex = 28
        '
        'txtIP3
        '
        Me.txtIP3.Location = New System.Drawing.Point(197, 64)
        Me.txtIP3.Name = "txtIP3"
        Me.txtIP3.Size = New System.Drawing.Size(87, 21)
        Me.txtIP3.TabIndex = 30
        '
        'txtIP2
        '
        Me.txtIP2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIP2.Location = New System.Drawing.Point(98, 64)
        Me.txtIP2.Name = "txtIP2"
        Me.txtIP2.Size = New System.Drawing.Size(87, 21)
        Me.txtIP2.TabIndex = 29
        '
        'Label7
        '
        Me.Label7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Font = New System.Drawing.Font("B Nazanin", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(16, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(360, 26)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "جهت انجام عملیات کیوسی آیپی دستگاه مورد نظر را وارد نمایید"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ClientSize = New System.Drawing.Size(418, 347)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents buttGPS_Com As Button
    Friend WithEvents ComPort_GPS As ComboBox
    Friend WithEvents ComPort_Alarm As ComboBox
    Friend WithEvents buttAlarm_Com As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents buttGPS_Snd As Button
    Friend WithEvents buttAlarm_Snd As Button
    Friend WithEvents lablGpsRcv As Label
    Friend WithEvents lablAlarmRcv As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents lblDvcIP As Label
    Friend WithEvents buttReadDvcIP As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtIPlsb As TextBox
    Friend WithEvents txtIPmsb As TextBox
    Friend WithEvents txtIP3 As TextBox
    Friend WithEvents txtIP2 As TextBox
End Class
