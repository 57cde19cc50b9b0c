<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DaliTester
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
        Me.cmb_ByteH = New System.Windows.Forms.ComboBox()
        Me.lbl_ByteH = New System.Windows.Forms.Label()
        Me.lbl_ByteL = New System.Windows.Forms.Label()
        Me.cmb_ByteL = New System.Windows.Forms.ComboBox()
        Me.btn_Send = New System.Windows.Forms.Button()
        Me.grpb_CommandType = New System.Windows.Forms.GroupBox()
        Me.rb_ExtCommand = New System.Windows.Forms.RadioButton()
        Me.rb_Command = New System.Windows.Forms.RadioButton()
        Me.rb_Data = New System.Windows.Forms.RadioButton()
        Me.grpb_DaliParam = New System.Windows.Forms.GroupBox()
        Me.grpb_AddressType = New System.Windows.Forms.GroupBox()
        Me.rb_None = New System.Windows.Forms.RadioButton()
        Me.rb_Single = New System.Windows.Forms.RadioButton()
        Me.rb_Group = New System.Windows.Forms.RadioButton()
        Me.rb_Broadcast = New System.Windows.Forms.RadioButton()
        Me.pnl_Comm = New System.Windows.Forms.Panel()
        Me.txt_Reply = New System.Windows.Forms.TextBox()
        Me.lbl_Reply = New System.Windows.Forms.Label()
        Me.grpb_CommandType.SuspendLayout()
        Me.grpb_DaliParam.SuspendLayout()
        Me.grpb_AddressType.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmb_ByteH
        '
        Me.cmb_ByteH.BackColor = System.Drawing.Color.White
        Me.cmb_ByteH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ByteH.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_ByteH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_ByteH.FormattingEnabled = True
        Me.cmb_ByteH.Location = New System.Drawing.Point(114, 46)
        Me.cmb_ByteH.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_ByteH.Name = "cmb_ByteH"
        Me.cmb_ByteH.Size = New System.Drawing.Size(83, 24)
        Me.cmb_ByteH.TabIndex = 31
        Me.cmb_ByteH.Visible = False
        '
        'lbl_ByteH
        '
        Me.lbl_ByteH.AutoSize = True
        Me.lbl_ByteH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ByteH.ForeColor = System.Drawing.Color.Black
        Me.lbl_ByteH.Location = New System.Drawing.Point(18, 49)
        Me.lbl_ByteH.Name = "lbl_ByteH"
        Me.lbl_ByteH.Size = New System.Drawing.Size(45, 16)
        Me.lbl_ByteH.TabIndex = 160
        Me.lbl_ByteH.Text = "ByteH"
        '
        'lbl_ByteL
        '
        Me.lbl_ByteL.AutoSize = True
        Me.lbl_ByteL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ByteL.ForeColor = System.Drawing.Color.Black
        Me.lbl_ByteL.Location = New System.Drawing.Point(18, 101)
        Me.lbl_ByteL.Name = "lbl_ByteL"
        Me.lbl_ByteL.Size = New System.Drawing.Size(42, 16)
        Me.lbl_ByteL.TabIndex = 164
        Me.lbl_ByteL.Text = "ByteL"
        '
        'cmb_ByteL
        '
        Me.cmb_ByteL.BackColor = System.Drawing.Color.White
        Me.cmb_ByteL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ByteL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_ByteL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_ByteL.FormattingEnabled = True
        Me.cmb_ByteL.Location = New System.Drawing.Point(114, 98)
        Me.cmb_ByteL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_ByteL.Name = "cmb_ByteL"
        Me.cmb_ByteL.Size = New System.Drawing.Size(241, 24)
        Me.cmb_ByteL.TabIndex = 163
        '
        'btn_Send
        '
        Me.btn_Send.Location = New System.Drawing.Point(435, 299)
        Me.btn_Send.Name = "btn_Send"
        Me.btn_Send.Size = New System.Drawing.Size(100, 48)
        Me.btn_Send.TabIndex = 168
        Me.btn_Send.Text = "Send"
        Me.btn_Send.UseVisualStyleBackColor = True
        '
        'grpb_CommandType
        '
        Me.grpb_CommandType.BackColor = System.Drawing.Color.LightCyan
        Me.grpb_CommandType.Controls.Add(Me.rb_ExtCommand)
        Me.grpb_CommandType.Controls.Add(Me.rb_Command)
        Me.grpb_CommandType.Controls.Add(Me.rb_Data)
        Me.grpb_CommandType.Location = New System.Drawing.Point(53, 45)
        Me.grpb_CommandType.Name = "grpb_CommandType"
        Me.grpb_CommandType.Size = New System.Drawing.Size(176, 171)
        Me.grpb_CommandType.TabIndex = 174
        Me.grpb_CommandType.TabStop = False
        Me.grpb_CommandType.Text = "Command type"
        '
        'rb_ExtCommand
        '
        Me.rb_ExtCommand.AutoSize = True
        Me.rb_ExtCommand.Location = New System.Drawing.Point(37, 102)
        Me.rb_ExtCommand.Name = "rb_ExtCommand"
        Me.rb_ExtCommand.Size = New System.Drawing.Size(106, 20)
        Me.rb_ExtCommand.TabIndex = 2
        Me.rb_ExtCommand.Text = "ExtCommand"
        Me.rb_ExtCommand.UseVisualStyleBackColor = True
        '
        'rb_Command
        '
        Me.rb_Command.AutoSize = True
        Me.rb_Command.Location = New System.Drawing.Point(37, 68)
        Me.rb_Command.Name = "rb_Command"
        Me.rb_Command.Size = New System.Drawing.Size(88, 20)
        Me.rb_Command.TabIndex = 1
        Me.rb_Command.Text = "Command"
        Me.rb_Command.UseVisualStyleBackColor = True
        '
        'rb_Data
        '
        Me.rb_Data.AutoSize = True
        Me.rb_Data.Checked = True
        Me.rb_Data.Location = New System.Drawing.Point(37, 34)
        Me.rb_Data.Name = "rb_Data"
        Me.rb_Data.Size = New System.Drawing.Size(55, 20)
        Me.rb_Data.TabIndex = 0
        Me.rb_Data.TabStop = True
        Me.rb_Data.Text = "Data"
        Me.rb_Data.UseVisualStyleBackColor = True
        '
        'grpb_DaliParam
        '
        Me.grpb_DaliParam.BackColor = System.Drawing.Color.LightCyan
        Me.grpb_DaliParam.Controls.Add(Me.cmb_ByteH)
        Me.grpb_DaliParam.Controls.Add(Me.lbl_ByteH)
        Me.grpb_DaliParam.Controls.Add(Me.lbl_ByteL)
        Me.grpb_DaliParam.Controls.Add(Me.cmb_ByteL)
        Me.grpb_DaliParam.Location = New System.Drawing.Point(284, 45)
        Me.grpb_DaliParam.Name = "grpb_DaliParam"
        Me.grpb_DaliParam.Size = New System.Drawing.Size(389, 196)
        Me.grpb_DaliParam.TabIndex = 176
        Me.grpb_DaliParam.TabStop = False
        Me.grpb_DaliParam.Text = "Dali Parameters"
        '
        'grpb_AddressType
        '
        Me.grpb_AddressType.BackColor = System.Drawing.Color.LightCyan
        Me.grpb_AddressType.Controls.Add(Me.rb_None)
        Me.grpb_AddressType.Controls.Add(Me.rb_Single)
        Me.grpb_AddressType.Controls.Add(Me.rb_Group)
        Me.grpb_AddressType.Controls.Add(Me.rb_Broadcast)
        Me.grpb_AddressType.Location = New System.Drawing.Point(44, 249)
        Me.grpb_AddressType.Name = "grpb_AddressType"
        Me.grpb_AddressType.Size = New System.Drawing.Size(176, 187)
        Me.grpb_AddressType.TabIndex = 177
        Me.grpb_AddressType.TabStop = False
        Me.grpb_AddressType.Text = "Address type"
        '
        'rb_None
        '
        Me.rb_None.AutoSize = True
        Me.rb_None.Location = New System.Drawing.Point(37, 127)
        Me.rb_None.Name = "rb_None"
        Me.rb_None.Size = New System.Drawing.Size(59, 20)
        Me.rb_None.TabIndex = 4
        Me.rb_None.Text = "None"
        Me.rb_None.UseVisualStyleBackColor = True
        '
        'rb_Single
        '
        Me.rb_Single.AutoSize = True
        Me.rb_Single.Location = New System.Drawing.Point(37, 95)
        Me.rb_Single.Name = "rb_Single"
        Me.rb_Single.Size = New System.Drawing.Size(64, 20)
        Me.rb_Single.TabIndex = 3
        Me.rb_Single.Text = "Single"
        Me.rb_Single.UseVisualStyleBackColor = True
        '
        'rb_Group
        '
        Me.rb_Group.AutoSize = True
        Me.rb_Group.Location = New System.Drawing.Point(37, 64)
        Me.rb_Group.Name = "rb_Group"
        Me.rb_Group.Size = New System.Drawing.Size(63, 20)
        Me.rb_Group.TabIndex = 2
        Me.rb_Group.Text = "Group"
        Me.rb_Group.UseVisualStyleBackColor = True
        '
        'rb_Broadcast
        '
        Me.rb_Broadcast.AutoSize = True
        Me.rb_Broadcast.Checked = True
        Me.rb_Broadcast.Location = New System.Drawing.Point(37, 36)
        Me.rb_Broadcast.Name = "rb_Broadcast"
        Me.rb_Broadcast.Size = New System.Drawing.Size(88, 20)
        Me.rb_Broadcast.TabIndex = 1
        Me.rb_Broadcast.TabStop = True
        Me.rb_Broadcast.Text = "Broadcast"
        Me.rb_Broadcast.UseVisualStyleBackColor = True
        '
        'pnl_Comm
        '
        Me.pnl_Comm.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_Comm.Location = New System.Drawing.Point(650, 382)
        Me.pnl_Comm.Name = "pnl_Comm"
        Me.pnl_Comm.Size = New System.Drawing.Size(23, 27)
        Me.pnl_Comm.TabIndex = 179
        '
        'txt_Reply
        '
        Me.txt_Reply.Location = New System.Drawing.Point(435, 390)
        Me.txt_Reply.Name = "txt_Reply"
        Me.txt_Reply.Size = New System.Drawing.Size(100, 22)
        Me.txt_Reply.TabIndex = 180
        '
        'lbl_Reply
        '
        Me.lbl_Reply.AutoSize = True
        Me.lbl_Reply.Location = New System.Drawing.Point(385, 393)
        Me.lbl_Reply.Name = "lbl_Reply"
        Me.lbl_Reply.Size = New System.Drawing.Size(44, 16)
        Me.lbl_Reply.TabIndex = 181
        Me.lbl_Reply.Text = "Reply"
        '
        'frm_DaliTester
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(721, 458)
        Me.Controls.Add(Me.lbl_Reply)
        Me.Controls.Add(Me.txt_Reply)
        Me.Controls.Add(Me.pnl_Comm)
        Me.Controls.Add(Me.grpb_AddressType)
        Me.Controls.Add(Me.grpb_DaliParam)
        Me.Controls.Add(Me.grpb_CommandType)
        Me.Controls.Add(Me.btn_Send)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_DaliTester"
        Me.Text = "Dali tester"
        Me.grpb_CommandType.ResumeLayout(False)
        Me.grpb_CommandType.PerformLayout()
        Me.grpb_DaliParam.ResumeLayout(False)
        Me.grpb_DaliParam.PerformLayout()
        Me.grpb_AddressType.ResumeLayout(False)
        Me.grpb_AddressType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents cmb_ByteH As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_ByteH As System.Windows.Forms.Label
    Friend WithEvents lbl_ByteL As System.Windows.Forms.Label
    Friend WithEvents cmb_ByteL As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Send As System.Windows.Forms.Button
    Friend WithEvents grpb_CommandType As System.Windows.Forms.GroupBox
    Friend WithEvents grpb_DaliParam As System.Windows.Forms.GroupBox
    Friend WithEvents grpb_AddressType As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_Comm As System.Windows.Forms.Panel
    Friend WithEvents rb_ExtCommand As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Command As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Data As System.Windows.Forms.RadioButton
    Friend WithEvents rb_None As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Single As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Group As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Broadcast As System.Windows.Forms.RadioButton
    Friend WithEvents txt_Reply As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Reply As System.Windows.Forms.Label

End Class
