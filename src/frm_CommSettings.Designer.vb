<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_CommSettings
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
        Me.btn_Opslaan = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_back = New System.Windows.Forms.Button()
        Me.cmb_ComPort = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_Baudrate = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_Parity = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Stopbits = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Databits = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_ByteDelay = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_DatagramDelay = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'btn_Opslaan
        '
        Me.btn_Opslaan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Opslaan.Location = New System.Drawing.Point(168, 406)
        Me.btn_Opslaan.Name = "btn_Opslaan"
        Me.btn_Opslaan.Size = New System.Drawing.Size(140, 39)
        Me.btn_Opslaan.TabIndex = 2
        Me.btn_Opslaan.Text = "Save"
        Me.btn_Opslaan.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(118, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(177, 20)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Connect to mini-USB"
        '
        'btn_back
        '
        Me.btn_back.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_back.Location = New System.Drawing.Point(335, 403)
        Me.btn_back.Name = "btn_back"
        Me.btn_back.Size = New System.Drawing.Size(81, 42)
        Me.btn_back.TabIndex = 12
        Me.btn_back.Text = "Back"
        Me.btn_back.UseVisualStyleBackColor = True
        '
        'cmb_ComPort
        '
        Me.cmb_ComPort.BackColor = System.Drawing.Color.White
        Me.cmb_ComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ComPort.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_ComPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_ComPort.FormattingEnabled = True
        Me.cmb_ComPort.Location = New System.Drawing.Point(168, 80)
        Me.cmb_ComPort.Name = "cmb_ComPort"
        Me.cmb_ComPort.Size = New System.Drawing.Size(140, 24)
        Me.cmb_ComPort.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(48, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Poort"
        '
        'cmb_Baudrate
        '
        Me.cmb_Baudrate.BackColor = System.Drawing.Color.White
        Me.cmb_Baudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Baudrate.Enabled = False
        Me.cmb_Baudrate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_Baudrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Baudrate.FormattingEnabled = True
        Me.cmb_Baudrate.Location = New System.Drawing.Point(168, 120)
        Me.cmb_Baudrate.Name = "cmb_Baudrate"
        Me.cmb_Baudrate.Size = New System.Drawing.Size(140, 24)
        Me.cmb_Baudrate.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(48, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Baudrate"
        '
        'cmb_Parity
        '
        Me.cmb_Parity.BackColor = System.Drawing.Color.White
        Me.cmb_Parity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Parity.Enabled = False
        Me.cmb_Parity.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_Parity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Parity.FormattingEnabled = True
        Me.cmb_Parity.Location = New System.Drawing.Point(168, 160)
        Me.cmb_Parity.Name = "cmb_Parity"
        Me.cmb_Parity.Size = New System.Drawing.Size(140, 24)
        Me.cmb_Parity.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(48, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Parity"
        '
        'cmb_Stopbits
        '
        Me.cmb_Stopbits.BackColor = System.Drawing.Color.White
        Me.cmb_Stopbits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Stopbits.Enabled = False
        Me.cmb_Stopbits.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_Stopbits.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Stopbits.FormattingEnabled = True
        Me.cmb_Stopbits.Location = New System.Drawing.Point(168, 240)
        Me.cmb_Stopbits.Name = "cmb_Stopbits"
        Me.cmb_Stopbits.Size = New System.Drawing.Size(140, 24)
        Me.cmb_Stopbits.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(48, 243)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Stopbits"
        '
        'cmb_Databits
        '
        Me.cmb_Databits.BackColor = System.Drawing.Color.White
        Me.cmb_Databits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Databits.Enabled = False
        Me.cmb_Databits.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_Databits.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Databits.FormattingEnabled = True
        Me.cmb_Databits.Location = New System.Drawing.Point(168, 200)
        Me.cmb_Databits.Name = "cmb_Databits"
        Me.cmb_Databits.Size = New System.Drawing.Size(140, 24)
        Me.cmb_Databits.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(48, 203)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Databits"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(48, 283)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 16)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Byte Delay"
        '
        'cmb_ByteDelay
        '
        Me.cmb_ByteDelay.BackColor = System.Drawing.Color.White
        Me.cmb_ByteDelay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ByteDelay.Enabled = False
        Me.cmb_ByteDelay.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_ByteDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_ByteDelay.FormattingEnabled = True
        Me.cmb_ByteDelay.Location = New System.Drawing.Point(168, 280)
        Me.cmb_ByteDelay.Name = "cmb_ByteDelay"
        Me.cmb_ByteDelay.Size = New System.Drawing.Size(140, 24)
        Me.cmb_ByteDelay.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(48, 323)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 16)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Datagram Delay"
        '
        'cmb_DatagramDelay
        '
        Me.cmb_DatagramDelay.BackColor = System.Drawing.Color.White
        Me.cmb_DatagramDelay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_DatagramDelay.Enabled = False
        Me.cmb_DatagramDelay.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_DatagramDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_DatagramDelay.FormattingEnabled = True
        Me.cmb_DatagramDelay.Location = New System.Drawing.Point(168, 320)
        Me.cmb_DatagramDelay.Name = "cmb_DatagramDelay"
        Me.cmb_DatagramDelay.Size = New System.Drawing.Size(140, 24)
        Me.cmb_DatagramDelay.TabIndex = 15
        '
        'frm_CommSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightCyan
        Me.ClientSize = New System.Drawing.Size(440, 474)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmb_DatagramDelay)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmb_ByteDelay)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Databits)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btn_back)
        Me.Controls.Add(Me.cmb_Stopbits)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btn_Opslaan)
        Me.Controls.Add(Me.cmb_Parity)
        Me.Controls.Add(Me.cmb_ComPort)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmb_Baudrate)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Blue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frm_CommSettings"
        Me.Text = "Communication Settings PC"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Opslaan As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_back As System.Windows.Forms.Button
    Friend WithEvents cmb_ComPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_Baudrate As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_Parity As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Stopbits As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Databits As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmb_ByteDelay As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_DatagramDelay As System.Windows.Forms.ComboBox
End Class
