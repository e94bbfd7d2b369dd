<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.pbUser = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pbComLogo = New System.Windows.Forms.PictureBox
        Me.lblweb = New System.Windows.Forms.LinkLabel
        Me.lblemail = New System.Windows.Forms.LinkLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.cmbCompany = New System.Windows.Forms.ComboBox
        Me.lblCompany = New System.Windows.Forms.Label
        Me.cmb_Auth = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtUserId = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSignIn = New System.Windows.Forms.Button
        Me.cmbFinYear = New System.Windows.Forms.ComboBox
        Me.txtPwd = New System.Windows.Forms.TextBox
        Me.lblPhone = New System.Windows.Forms.Label
        Me.lblwebcap = New System.Windows.Forms.Label
        Me.lblemailcap = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.pbUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.pbComLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.lblweb)
        Me.Panel1.Controls.Add(Me.lblemail)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.cmbCompany)
        Me.Panel1.Controls.Add(Me.lblCompany)
        Me.Panel1.Controls.Add(Me.cmb_Auth)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtUserId)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Controls.Add(Me.cmdSignIn)
        Me.Panel1.Controls.Add(Me.cmbFinYear)
        Me.Panel1.Controls.Add(Me.txtPwd)
        Me.Panel1.Controls.Add(Me.lblPhone)
        Me.Panel1.Controls.Add(Me.lblwebcap)
        Me.Panel1.Controls.Add(Me.lblemailcap)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Location = New System.Drawing.Point(10, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(750, 300)
        Me.Panel1.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.DarkSlateGray
        Me.Panel4.Controls.Add(Me.pbUser)
        Me.Panel4.Location = New System.Drawing.Point(617, 177)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(106, 106)
        Me.Panel4.TabIndex = 11
        '
        'pbUser
        '
        Me.pbUser.BackColor = System.Drawing.Color.AliceBlue
        Me.pbUser.Image = CType(resources.GetObject("pbUser.Image"), System.Drawing.Image)
        Me.pbUser.Location = New System.Drawing.Point(3, 3)
        Me.pbUser.Name = "pbUser"
        Me.pbUser.Size = New System.Drawing.Size(100, 100)
        Me.pbUser.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbUser.TabIndex = 69
        Me.pbUser.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.DarkSlateGray
        Me.Panel2.Controls.Add(Me.pbComLogo)
        Me.Panel2.Location = New System.Drawing.Point(26, 20)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(260, 260)
        Me.Panel2.TabIndex = 12
        '
        'pbComLogo
        '
        Me.pbComLogo.BackColor = System.Drawing.Color.AliceBlue
        Me.pbComLogo.Image = CType(resources.GetObject("pbComLogo.Image"), System.Drawing.Image)
        Me.pbComLogo.Location = New System.Drawing.Point(5, 5)
        Me.pbComLogo.Name = "pbComLogo"
        Me.pbComLogo.Size = New System.Drawing.Size(250, 250)
        Me.pbComLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbComLogo.TabIndex = 69
        Me.pbComLogo.TabStop = False
        '
        'lblweb
        '
        Me.lblweb.AutoSize = True
        Me.lblweb.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblweb.Location = New System.Drawing.Point(488, 269)
        Me.lblweb.Name = "lblweb"
        Me.lblweb.Size = New System.Drawing.Size(112, 14)
        Me.lblweb.TabIndex = 10
        Me.lblweb.TabStop = True
        Me.lblweb.Text = "www.vendor.example"
        '
        'lblemail
        '
        Me.lblemail.AutoSize = True
        Me.lblemail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblemail.Location = New System.Drawing.Point(341, 269)
        Me.lblemail.Name = "lblemail"
        Me.lblemail.Size = New System.Drawing.Size(111, 14)
        Me.lblemail.TabIndex = 8
        Me.lblemail.TabStop = True
        Me.lblemail.Text = "info@vendor.example"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(308, 151)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(184, 64)
        Me.PictureBox1.TabIndex = 70
        Me.PictureBox1.TabStop = False
        '
        'cmbCompany
        '
        Me.cmbCompany.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompany.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbCompany.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmbCompany.FormattingEnabled = True
        Me.cmbCompany.Location = New System.Drawing.Point(382, 20)
        Me.cmbCompany.Name = "cmbCompany"
        Me.cmbCompany.Size = New System.Drawing.Size(341, 21)
        Me.cmbCompany.TabIndex = 14
        Me.cmbCompany.Visible = False
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblCompany.Location = New System.Drawing.Point(305, 23)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(51, 13)
        Me.lblCompany.TabIndex = 13
        Me.lblCompany.Text = "Company"
        Me.lblCompany.Visible = False
        '
        'cmb_Auth
        '
        Me.cmb_Auth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Auth.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmb_Auth.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmb_Auth.FormattingEnabled = True
        Me.cmb_Auth.Location = New System.Drawing.Point(382, 44)
        Me.cmb_Auth.Name = "cmb_Auth"
        Me.cmb_Auth.Size = New System.Drawing.Size(341, 21)
        Me.cmb_Auth.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label2.Location = New System.Drawing.Point(305, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Authentication"
        '
        'txtUserId
        '
        Me.txtUserId.ForeColor = System.Drawing.Color.MidnightBlue
        Me.txtUserId.Location = New System.Drawing.Point(382, 92)
        Me.txtUserId.MaxLength = 100
        Me.txtUserId.Name = "txtUserId"
        Me.txtUserId.Size = New System.Drawing.Size(341, 20)
        Me.txtUserId.TabIndex = 20
        Me.txtUserId.Tag = ""
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatAppearance.BorderSize = 0
        Me.cmdCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SeaShell
        Me.cmdCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.MistyRose
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.Location = New System.Drawing.Point(642, 136)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(81, 35)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdSignIn
        '
        Me.cmdSignIn.FlatAppearance.BorderSize = 0
        Me.cmdSignIn.FlatAppearance.MouseDownBackColor = System.Drawing.Color.SeaShell
        Me.cmdSignIn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lavender
        Me.cmdSignIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSignIn.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmdSignIn.Image = CType(resources.GetObject("cmdSignIn.Image"), System.Drawing.Image)
        Me.cmdSignIn.Location = New System.Drawing.Point(558, 136)
        Me.cmdSignIn.Name = "cmdSignIn"
        Me.cmdSignIn.Size = New System.Drawing.Size(81, 35)
        Me.cmdSignIn.TabIndex = 2
        Me.cmdSignIn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSignIn.UseVisualStyleBackColor = False
        '
        'cmbFinYear
        '
        Me.cmbFinYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFinYear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbFinYear.ForeColor = System.Drawing.Color.MidnightBlue
        Me.cmbFinYear.FormattingEnabled = True
        Me.cmbFinYear.Location = New System.Drawing.Point(382, 68)
        Me.cmbFinYear.Name = "cmbFinYear"
        Me.cmbFinYear.Size = New System.Drawing.Size(341, 21)
        Me.cmbFinYear.TabIndex = 18
        '
        'txtPwd
        '
        Me.txtPwd.ForeColor = System.Drawing.Color.MidnightBlue
        Me.txtPwd.Location = New System.Drawing.Point(382, 115)
        Me.txtPwd.MaxLength = 50
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(341, 20)
        Me.txtPwd.TabIndex = 1
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.lblPhone.Location = New System.Drawing.Point(305, 252)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(244, 14)
        Me.lblPhone.TabIndex = 6
        Me.lblPhone.Text = "Phone : +000-0-0000000, Fax : +000-0-0000001"
        '
        'lblwebcap
        '
        Me.lblwebcap.AutoSize = True
        Me.lblwebcap.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblwebcap.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.lblwebcap.Location = New System.Drawing.Point(454, 269)
        Me.lblwebcap.Name = "lblwebcap"
        Me.lblwebcap.Size = New System.Drawing.Size(40, 14)
        Me.lblwebcap.TabIndex = 9
        Me.lblwebcap.Text = "Web : "
        '
        'lblemailcap
        '
        Me.lblemailcap.AutoSize = True
        Me.lblemailcap.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblemailcap.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.lblemailcap.Location = New System.Drawing.Point(305, 269)
        Me.lblemailcap.Name = "lblemailcap"
        Me.lblemailcap.Size = New System.Drawing.Size(45, 14)
        Me.lblemailcap.TabIndex = 7
        Me.lblemailcap.Text = "Email : "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.Label4.Location = New System.Drawing.Point(305, 234)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(158, 14)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "PO Box : 00000, Example City"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.Label3.Location = New System.Drawing.Point(305, 215)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(219, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Example Software House"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label1.Location = New System.Drawing.Point(305, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Password"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label15.Location = New System.Drawing.Point(305, 96)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "User ID"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label11.Location = New System.Drawing.Point(305, 71)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(74, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Financial Year"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.DarkSlateGray
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(770, 320)
        Me.Panel3.TabIndex = 0
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(770, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ObbeTor Log In"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.pbUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.pbComLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbFinYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSignIn As System.Windows.Forms.Button
    Friend WithEvents txtUserId As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Auth As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pbComLogo As System.Windows.Forms.PictureBox
    Friend WithEvents cmbCompany As System.Windows.Forms.ComboBox
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblweb As System.Windows.Forms.LinkLabel
    Friend WithEvents lblemail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents lblwebcap As System.Windows.Forms.Label
    Friend WithEvents lblemailcap As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pbUser As System.Windows.Forms.PictureBox
End Class
