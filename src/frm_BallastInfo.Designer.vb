<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_BallastInfo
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
        Me.btn_Read = New System.Windows.Forms.Button()
        Me.grpb_BallastInfo = New System.Windows.Forms.GroupBox()
        Me.lstv_BallastInfo = New System.Windows.Forms.ListView()
        Me.Blank1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Ballast_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Min_Niveau = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Max_Niveau = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Huidig_niveau = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Fade_time = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Lamp_Status = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Ballast_Status = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnl_Comm = New System.Windows.Forms.Panel()
        Me.cmb_FadeTime = New System.Windows.Forms.ComboBox()
        Me.lbl_FadeTime = New System.Windows.Forms.Label()
        Me.btn_Edit = New System.Windows.Forms.Button()
        Me.grpb_BallastInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Read
        '
        Me.btn_Read.Location = New System.Drawing.Point(604, 442)
        Me.btn_Read.Name = "btn_Read"
        Me.btn_Read.Size = New System.Drawing.Size(100, 48)
        Me.btn_Read.TabIndex = 168
        Me.btn_Read.Text = "Lees"
        Me.btn_Read.UseVisualStyleBackColor = True
        '
        'grpb_BallastInfo
        '
        Me.grpb_BallastInfo.BackColor = System.Drawing.Color.LightCyan
        Me.grpb_BallastInfo.Controls.Add(Me.lstv_BallastInfo)
        Me.grpb_BallastInfo.Location = New System.Drawing.Point(53, 21)
        Me.grpb_BallastInfo.Name = "grpb_BallastInfo"
        Me.grpb_BallastInfo.Size = New System.Drawing.Size(725, 396)
        Me.grpb_BallastInfo.TabIndex = 174
        Me.grpb_BallastInfo.TabStop = False
        Me.grpb_BallastInfo.Text = "Ballast info"
        '
        'lstv_BallastInfo
        '
        Me.lstv_BallastInfo.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lstv_BallastInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Blank1, Me.Ballast_ID, Me.Min_Niveau, Me.Max_Niveau, Me.Huidig_niveau, Me.Fade_time, Me.Lamp_Status, Me.Ballast_Status})
        Me.lstv_BallastInfo.FullRowSelect = True
        Me.lstv_BallastInfo.GridLines = True
        Me.lstv_BallastInfo.Location = New System.Drawing.Point(27, 34)
        Me.lstv_BallastInfo.Name = "lstv_BallastInfo"
        Me.lstv_BallastInfo.Size = New System.Drawing.Size(670, 328)
        Me.lstv_BallastInfo.TabIndex = 163
        Me.lstv_BallastInfo.UseCompatibleStateImageBehavior = False
        Me.lstv_BallastInfo.View = System.Windows.Forms.View.Details
        '
        'Blank1
        '
        Me.Blank1.Text = "Blank"
        Me.Blank1.Width = 0
        '
        'Ballast_ID
        '
        Me.Ballast_ID.Text = "Ballast-ID"
        Me.Ballast_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Ballast_ID.Width = 113
        '
        'Min_Niveau
        '
        Me.Min_Niveau.Text = "Min niveau"
        Me.Min_Niveau.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Min_Niveau.Width = 89
        '
        'Max_Niveau
        '
        Me.Max_Niveau.Text = "Max niveau"
        Me.Max_Niveau.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Max_Niveau.Width = 98
        '
        'Huidig_niveau
        '
        Me.Huidig_niveau.Text = "Huidig niveau"
        Me.Huidig_niveau.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Huidig_niveau.Width = 96
        '
        'Fade_time
        '
        Me.Fade_time.Text = "Fade time"
        Me.Fade_time.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Fade_time.Width = 77
        '
        'Lamp_Status
        '
        Me.Lamp_Status.Text = "Lamp status"
        Me.Lamp_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Lamp_Status.Width = 92
        '
        'Ballast_Status
        '
        Me.Ballast_Status.Text = "Ballast status"
        Me.Ballast_Status.Width = 94
        '
        'pnl_Comm
        '
        Me.pnl_Comm.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnl_Comm.Location = New System.Drawing.Point(750, 463)
        Me.pnl_Comm.Name = "pnl_Comm"
        Me.pnl_Comm.Size = New System.Drawing.Size(28, 27)
        Me.pnl_Comm.TabIndex = 179
        '
        'cmb_FadeTime
        '
        Me.cmb_FadeTime.BackColor = System.Drawing.Color.White
        Me.cmb_FadeTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FadeTime.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmb_FadeTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_FadeTime.FormattingEnabled = True
        Me.cmb_FadeTime.Location = New System.Drawing.Point(125, 455)
        Me.cmb_FadeTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_FadeTime.Name = "cmb_FadeTime"
        Me.cmb_FadeTime.Size = New System.Drawing.Size(83, 24)
        Me.cmb_FadeTime.TabIndex = 180
        Me.cmb_FadeTime.Visible = False
        '
        'lbl_FadeTime
        '
        Me.lbl_FadeTime.AutoSize = True
        Me.lbl_FadeTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FadeTime.ForeColor = System.Drawing.Color.Black
        Me.lbl_FadeTime.Location = New System.Drawing.Point(50, 458)
        Me.lbl_FadeTime.Name = "lbl_FadeTime"
        Me.lbl_FadeTime.Size = New System.Drawing.Size(68, 16)
        Me.lbl_FadeTime.TabIndex = 181
        Me.lbl_FadeTime.Text = "Fade time"
        Me.lbl_FadeTime.Visible = False
        '
        'btn_Edit
        '
        Me.btn_Edit.Location = New System.Drawing.Point(225, 442)
        Me.btn_Edit.Name = "btn_Edit"
        Me.btn_Edit.Size = New System.Drawing.Size(100, 48)
        Me.btn_Edit.TabIndex = 182
        Me.btn_Edit.Text = "Wijzig"
        Me.btn_Edit.UseVisualStyleBackColor = True
        Me.btn_Edit.Visible = False
        '
        'frm_BallastInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(815, 512)
        Me.Controls.Add(Me.btn_Edit)
        Me.Controls.Add(Me.cmb_FadeTime)
        Me.Controls.Add(Me.lbl_FadeTime)
        Me.Controls.Add(Me.pnl_Comm)
        Me.Controls.Add(Me.grpb_BallastInfo)
        Me.Controls.Add(Me.btn_Read)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm_BallastInfo"
        Me.Text = "Ballast info"
        Me.grpb_BallastInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents btn_Read As System.Windows.Forms.Button
    Friend WithEvents grpb_BallastInfo As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_Comm As System.Windows.Forms.Panel
    Friend WithEvents lstv_BallastInfo As System.Windows.Forms.ListView
    Friend WithEvents Blank1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Ballast_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents Min_Niveau As System.Windows.Forms.ColumnHeader
    Friend WithEvents Max_Niveau As System.Windows.Forms.ColumnHeader
    Friend WithEvents Huidig_niveau As System.Windows.Forms.ColumnHeader
    Friend WithEvents Fade_time As System.Windows.Forms.ColumnHeader
    Friend WithEvents Lamp_Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents Ballast_Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmb_FadeTime As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_FadeTime As System.Windows.Forms.Label
    Friend WithEvents btn_Edit As System.Windows.Forms.Button
End Class
