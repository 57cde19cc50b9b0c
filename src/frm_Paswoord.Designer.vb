<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Paswoord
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
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Paswoord = New System.Windows.Forms.TextBox()
        Me.btn_Doorgaan = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(23, 59)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 16)
        Me.Label9.TabIndex = 62
        Me.Label9.Text = "Paswoord"
        '
        'txt_Paswoord
        '
        Me.txt_Paswoord.Location = New System.Drawing.Point(108, 55)
        Me.txt_Paswoord.Name = "txt_Paswoord"
        Me.txt_Paswoord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Paswoord.Size = New System.Drawing.Size(125, 22)
        Me.txt_Paswoord.TabIndex = 63
        '
        'btn_Doorgaan
        '
        Me.btn_Doorgaan.Location = New System.Drawing.Point(108, 104)
        Me.btn_Doorgaan.Name = "btn_Doorgaan"
        Me.btn_Doorgaan.Size = New System.Drawing.Size(89, 32)
        Me.btn_Doorgaan.TabIndex = 64
        Me.btn_Doorgaan.Text = "Doorgaan"
        Me.btn_Doorgaan.UseVisualStyleBackColor = True
        '
        'frm_Paswoord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.LightCyan
        Me.ClientSize = New System.Drawing.Size(271, 162)
        Me.Controls.Add(Me.btn_Doorgaan)
        Me.Controls.Add(Me.txt_Paswoord)
        Me.Controls.Add(Me.Label9)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Paswoord"
        Me.Text = "Paswoord"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Paswoord As System.Windows.Forms.TextBox
    Friend WithEvents btn_Doorgaan As System.Windows.Forms.Button
End Class
