<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor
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
        Me.btn_Command = New System.Windows.Forms.Button()
        Me.txt_Data = New System.Windows.Forms.TextBox()
        Me.tmr_Timeout = New System.Windows.Forms.Timer(Me.components)
        Me.btn_Clear = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_Command
        '
        Me.btn_Command.Location = New System.Drawing.Point(141, 440)
        Me.btn_Command.Name = "btn_Command"
        Me.btn_Command.Size = New System.Drawing.Size(79, 48)
        Me.btn_Command.TabIndex = 168
        Me.btn_Command.Text = "Start"
        Me.btn_Command.UseVisualStyleBackColor = True
        '
        'txt_Data
        '
        Me.txt_Data.BackColor = System.Drawing.Color.LightCyan
        Me.txt_Data.Location = New System.Drawing.Point(40, 29)
        Me.txt_Data.Multiline = True
        Me.txt_Data.Name = "txt_Data"
        Me.txt_Data.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Data.Size = New System.Drawing.Size(180, 390)
        Me.txt_Data.TabIndex = 169
        '
        'tmr_Timeout
        '
        Me.tmr_Timeout.Interval = 300000
        '
        'btn_Clear
        '
        Me.btn_Clear.Location = New System.Drawing.Point(12, 440)
        Me.btn_Clear.Name = "btn_Clear"
        Me.btn_Clear.Size = New System.Drawing.Size(79, 48)
        Me.btn_Clear.TabIndex = 170
        Me.btn_Clear.Text = "Wis"
        Me.btn_Clear.UseVisualStyleBackColor = True
        '
        'frm_Monitor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(254, 512)
        Me.Controls.Add(Me.btn_Clear)
        Me.Controls.Add(Me.txt_Data)
        Me.Controls.Add(Me.btn_Command)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_Monitor"
        Me.Text = "Monitor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents btn_Command As System.Windows.Forms.Button
    Friend WithEvents txt_Data As System.Windows.Forms.TextBox
    Friend WithEvents tmr_Timeout As System.Windows.Forms.Timer
    Friend WithEvents btn_Clear As System.Windows.Forms.Button
End Class
