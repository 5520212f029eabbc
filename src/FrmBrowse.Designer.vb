<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBrowse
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBrowse))
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.TbControl = New System.Windows.Forms.TabControl()
        Me.Details = New System.Windows.Forms.TabPage()
        Me.lblemail = New System.Windows.Forms.Label()
        Me.txtemail = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboSubmission = New System.Windows.Forms.ComboBox()
        Me.btnCheckOnline = New System.Windows.Forms.Button()
        Me.BtnNext = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtUname = New System.Windows.Forms.TextBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.lblCompinfo = New System.Windows.Forms.TabPage()
        Me.lblDateError = New System.Windows.Forms.Label()
        Me.WBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.DTAccountSigned = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.BtnViewDetails = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCompAuth = New System.Windows.Forms.TextBox()
        Me.TxtHtmlPath = New System.Windows.Forms.TextBox()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.lblcomp2 = New System.Windows.Forms.Label()
        Me.lblcomp = New System.Windows.Forms.Label()
        Me.lblwarn = New System.Windows.Forms.Label()
        Me.lblNumerics = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Opt4 = New System.Windows.Forms.RadioButton()
        Me.Opt3 = New System.Windows.Forms.RadioButton()
        Me.Opt2 = New System.Windows.Forms.RadioButton()
        Me.Opt1 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCompanyNumber = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtCompanyName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtnBrowse = New System.Windows.Forms.Button()
        Me.BtnSubmit = New System.Windows.Forms.Button()
        Me.Submission = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RtfSubmit = New System.Windows.Forms.RichTextBox()
        Me.History = New System.Windows.Forms.TabPage()
        Me.BtnFilter = New System.Windows.Forms.Button()
        Me.cboFilter = New System.Windows.Forms.ComboBox()
        Me.ChkHidenon = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DBGrdHistory = New System.Windows.Forms.DataGridView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeTransactionIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelDisclaim = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.BtnDisclaim = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TbControl.SuspendLayout
        Me.Details.SuspendLayout
        Me.lblCompinfo.SuspendLayout
        Me.Panel1.SuspendLayout
        Me.Submission.SuspendLayout
        Me.History.SuspendLayout
        CType(Me.DBGrdHistory,System.ComponentModel.ISupportInitialize).BeginInit
        Me.MenuStrip1.SuspendLayout
        Me.PanelDisclaim.SuspendLayout
        Me.SuspendLayout
        '
        'OpenFile
        '
        Me.OpenFile.FileName = "OpenFile"
        '
        'TbControl
        '
        Me.TbControl.Controls.Add(Me.Details)
        Me.TbControl.Controls.Add(Me.lblCompinfo)
        Me.TbControl.Controls.Add(Me.Submission)
        Me.TbControl.Controls.Add(Me.History)
        Me.TbControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TbControl.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.TbControl.Location = New System.Drawing.Point(0, 27)
        Me.TbControl.Name = "TbControl"
        Me.TbControl.SelectedIndex = 0
        Me.TbControl.Size = New System.Drawing.Size(654, 403)
        Me.TbControl.TabIndex = 7
        '
        'Details
        '
        Me.Details.Controls.Add(Me.lblemail)
        Me.Details.Controls.Add(Me.txtemail)
        Me.Details.Controls.Add(Me.Label11)
        Me.Details.Controls.Add(Me.cboSubmission)
        Me.Details.Controls.Add(Me.btnCheckOnline)
        Me.Details.Controls.Add(Me.BtnNext)
        Me.Details.Controls.Add(Me.Label2)
        Me.Details.Controls.Add(Me.txtPassword)
        Me.Details.Controls.Add(Me.Label1)
        Me.Details.Controls.Add(Me.TxtUname)
        Me.Details.Controls.Add(Me.ShapeContainer1)
        Me.Details.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Details.Location = New System.Drawing.Point(4, 22)
        Me.Details.Name = "Details"
        Me.Details.Padding = New System.Windows.Forms.Padding(3)
        Me.Details.Size = New System.Drawing.Size(646, 377)
        Me.Details.TabIndex = 0
        Me.Details.Text = "Details"
        Me.Details.UseVisualStyleBackColor = True
        '
        'lblemail
        '
        Me.lblemail.AutoSize = True
        Me.lblemail.ForeColor = System.Drawing.Color.Green
        Me.lblemail.Location = New System.Drawing.Point(282, 139)
        Me.lblemail.Name = "lblemail"
        Me.lblemail.Size = New System.Drawing.Size(95, 13)
        Me.lblemail.TabIndex = 33
        Me.lblemail.Text = "The email is invalid"
        Me.lblemail.Visible = false
        '
        'txtemail
        '
        Me.txtemail.Location = New System.Drawing.Point(6, 136)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(270, 21)
        Me.txtemail.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtemail, "Please enter a valid email address to be used in the submission to Companies Hou"& _ 
        "se")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(3, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(73, 13)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "Email Address"
        '
        'cboSubmission
        '
        Me.cboSubmission.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSubmission.FormattingEnabled = true
        Me.cboSubmission.Location = New System.Drawing.Point(6, 203)
        Me.cboSubmission.MaxDropDownItems = 100
        Me.cboSubmission.Name = "cboSubmission"
        Me.cboSubmission.Size = New System.Drawing.Size(516, 21)
        Me.cboSubmission.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cboSubmission, "Select a previously submitted pending submission")
        '
        'btnCheckOnline
        '
        Me.btnCheckOnline.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnCheckOnline.Image = My.Resources.Resources._return
        Me.btnCheckOnline.Location = New System.Drawing.Point(350, 248)
        Me.btnCheckOnline.Name = "btnCheckOnline"
        Me.btnCheckOnline.Size = New System.Drawing.Size(172, 30)
        Me.btnCheckOnline.TabIndex = 6
        Me.btnCheckOnline.Text = "Check Previous submission"
        Me.btnCheckOnline.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.btnCheckOnline, "Click here to check status of the item selected above")
        Me.btnCheckOnline.UseVisualStyleBackColor = true
        '
        'BtnNext
        '
        Me.BtnNext.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.BtnNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNext.Image = My.Resources.Resources._next
        Me.BtnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnNext.Location = New System.Drawing.Point(409, 284)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(113, 36)
        Me.BtnNext.TabIndex = 7
        Me.BtnNext.Text = "Next"
        Me.ToolTip1.SetToolTip(Me.BtnNext, "Move to the next tab")
        Me.BtnNext.UseVisualStyleBackColor = true
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(6, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Password/Auth. Code"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(6, 84)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(270, 21)
        Me.txtPassword.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtPassword, "Please enter the Password given to you by Companies House")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(6, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "User ID/Presenter ID"
        '
        'TxtUname
        '
        Me.TxtUname.Location = New System.Drawing.Point(6, 39)
        Me.TxtUname.Name = "TxtUname"
        Me.TxtUname.Size = New System.Drawing.Size(270, 21)
        Me.TxtUname.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtUname, "Please enter the User ID/Presenter id given to you from Companies House")
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 3)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(640, 371)
        Me.ShapeContainer1.TabIndex = 28
        Me.ShapeContainer1.TabStop = false
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.Color.DimGray
        Me.LineShape1.BorderStyle = System.Drawing.Drawing2D.DashStyle.DashDot
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 5
        Me.LineShape1.X2 = 518
        Me.LineShape1.Y1 = 176
        Me.LineShape1.Y2 = 176
        '
        'lblCompinfo
        '
        Me.lblCompinfo.Controls.Add(Me.lblDateError)
        Me.lblCompinfo.Controls.Add(Me.WBrowser1)
        Me.lblCompinfo.Controls.Add(Me.DTAccountSigned)
        Me.lblCompinfo.Controls.Add(Me.Label10)
        Me.lblCompinfo.Controls.Add(Me.BtnViewDetails)
        Me.lblCompinfo.Controls.Add(Me.Label4)
        Me.lblCompinfo.Controls.Add(Me.TxtCompAuth)
        Me.lblCompinfo.Controls.Add(Me.TxtHtmlPath)
        Me.lblCompinfo.Controls.Add(Me.lblNumber)
        Me.lblCompinfo.Controls.Add(Me.lblcomp2)
        Me.lblCompinfo.Controls.Add(Me.lblcomp)
        Me.lblCompinfo.Controls.Add(Me.lblwarn)
        Me.lblCompinfo.Controls.Add(Me.lblNumerics)
        Me.lblCompinfo.Controls.Add(Me.Label8)
        Me.lblCompinfo.Controls.Add(Me.Panel1)
        Me.lblCompinfo.Controls.Add(Me.Label7)
        Me.lblCompinfo.Controls.Add(Me.txtCompanyNumber)
        Me.lblCompinfo.Controls.Add(Me.Label6)
        Me.lblCompinfo.Controls.Add(Me.TxtCompanyName)
        Me.lblCompinfo.Controls.Add(Me.Label5)
        Me.lblCompinfo.Controls.Add(Me.Button1)
        Me.lblCompinfo.Controls.Add(Me.BtnBrowse)
        Me.lblCompinfo.Controls.Add(Me.BtnSubmit)
        Me.lblCompinfo.Location = New System.Drawing.Point(4, 22)
        Me.lblCompinfo.Name = "lblCompinfo"
        Me.lblCompinfo.Size = New System.Drawing.Size(646, 377)
        Me.lblCompinfo.TabIndex = 2
        Me.lblCompinfo.Text = "Company Information"
        Me.lblCompinfo.UseVisualStyleBackColor = true
        '
        'lblDateError
        '
        Me.lblDateError.AutoSize = True
        Me.lblDateError.ForeColor = System.Drawing.Color.Navy
        Me.lblDateError.Location = New System.Drawing.Point(126, 223)
        Me.lblDateError.Name = "lblDateError"
        Me.lblDateError.Size = New System.Drawing.Size(268, 13)
        Me.lblDateError.TabIndex = 35
        Me.lblDateError.Text = "Todays date has been entered as the date was invalid"
        Me.lblDateError.Visible = false
        '
        'WBrowser1
        '
        Me.WBrowser1.Location = New System.Drawing.Point(510, 330)
        Me.WBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WBrowser1.Name = "WBrowser1"
        Me.WBrowser1.Size = New System.Drawing.Size(48, 26)
        Me.WBrowser1.TabIndex = 34
        Me.WBrowser1.Visible = false
        Me.WBrowser1.WebBrowserShortcutsEnabled = false
        '
        'DTAccountSigned
        '
        Me.DTAccountSigned.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTAccountSigned.Location = New System.Drawing.Point(8, 220)
        Me.DTAccountSigned.MaxDate = New Date(2014, 12, 31, 0, 0, 0, 0)
        Me.DTAccountSigned.MinDate = New Date(2005, 1, 1, 0, 0, 0, 0)
        Me.DTAccountSigned.Name = "DTAccountSigned"
        Me.DTAccountSigned.Size = New System.Drawing.Size(109, 21)
        Me.DTAccountSigned.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.DTAccountSigned, "Please enter/select the Date the Accounts was signed")
        Me.DTAccountSigned.Value = New Date(2011, 12, 16, 0, 0, 0, 0)
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(5, 204)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Date Accounts signed"
        '
        'BtnViewDetails
        '
        Me.BtnViewDetails.Location = New System.Drawing.Point(387, 58)
        Me.BtnViewDetails.Name = "BtnViewDetails"
        Me.BtnViewDetails.Size = New System.Drawing.Size(172, 30)
        Me.BtnViewDetails.TabIndex = 30
        Me.BtnViewDetails.Text = "View companies house details"
        Me.BtnViewDetails.UseVisualStyleBackColor = true
        Me.BtnViewDetails.Visible = false
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 254)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "File to be submitted"
        '
        'TxtCompAuth
        '
        Me.TxtCompAuth.Location = New System.Drawing.Point(8, 169)
        Me.TxtCompAuth.MaxLength = 6
        Me.TxtCompAuth.Name = "TxtCompAuth"
        Me.TxtCompAuth.Size = New System.Drawing.Size(88, 21)
        Me.TxtCompAuth.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.TxtCompAuth, "Enter the Authentication code given to you for this company given to you by Compa"& _ 
        "nies house")
        '
        'TxtHtmlPath
        '
        Me.TxtHtmlPath.Location = New System.Drawing.Point(8, 270)
        Me.TxtHtmlPath.Name = "TxtHtmlPath"
        Me.TxtHtmlPath.Size = New System.Drawing.Size(383, 21)
        Me.TxtHtmlPath.TabIndex = 13
        '
        'lblNumber
        '
        Me.lblNumber.AutoSize = True
        Me.lblNumber.Location = New System.Drawing.Point(399, 189)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(0, 13)
        Me.lblNumber.TabIndex = 23
        '
        'lblcomp2
        '
        Me.lblcomp2.AutoSize = True
        Me.lblcomp2.Location = New System.Drawing.Point(178, 153)
        Me.lblcomp2.Name = "lblcomp2"
        Me.lblcomp2.Size = New System.Drawing.Size(328, 13)
        Me.lblcomp2.TabIndex = 21
        Me.lblcomp2.Text = "If you dont have an Authentication code please visit the site below"
        Me.lblcomp2.Visible = false
        '
        'lblcomp
        '
        Me.lblcomp.AutoSize = True
        Me.lblcomp.ForeColor = System.Drawing.Color.Navy
        Me.lblcomp.Location = New System.Drawing.Point(178, 166)
        Me.lblcomp.Name = "lblcomp"
        Me.lblcomp.Size = New System.Drawing.Size(219, 13)
        Me.lblcomp.TabIndex = 20
        Me.lblcomp.Text = "http://ewf.companieshouse.gov.uk/seclogin"
        Me.lblcomp.Visible = false
        '
        'lblwarn
        '
        Me.lblwarn.AutoSize = True
        Me.lblwarn.ForeColor = System.Drawing.Color.Green
        Me.lblwarn.Location = New System.Drawing.Point(325, 28)
        Me.lblwarn.Name = "lblwarn"
        Me.lblwarn.Size = New System.Drawing.Size(202, 13)
        Me.lblwarn.TabIndex = 19
        Me.lblwarn.Text = "Only the first 160 chars will be submitted"
        Me.lblwarn.Visible = false
        '
        'lblNumerics
        '
        Me.lblNumerics.AutoSize = True
        Me.lblNumerics.ForeColor = System.Drawing.Color.Green
        Me.lblNumerics.Location = New System.Drawing.Point(178, 67)
        Me.lblNumerics.Name = "lblNumerics"
        Me.lblNumerics.Size = New System.Drawing.Size(137, 13)
        Me.lblNumerics.TabIndex = 18
        Me.lblNumerics.Text = "Please enter the digits only"
        Me.lblNumerics.Visible = false
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 153)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(153, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Company Authentication Code"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Opt4)
        Me.Panel1.Controls.Add(Me.Opt3)
        Me.Panel1.Controls.Add(Me.Opt2)
        Me.Panel1.Controls.Add(Me.Opt1)
        Me.Panel1.Location = New System.Drawing.Point(11, 102)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(600, 41)
        Me.Panel1.TabIndex = 10
        '
        'Opt4
        '
        Me.Opt4.AutoSize = True
        Me.Opt4.Location = New System.Drawing.Point(307, 8)
        Me.Opt4.Name = "Opt4"
        Me.Opt4.Size = New System.Drawing.Size(120, 17)
        Me.Opt4.TabIndex = 13
        Me.Opt4.TabStop = true
        Me.Opt4.Text = "Northern Ireland(R)"
        Me.Opt4.UseVisualStyleBackColor = true
        '
        'Opt3
        '
        Me.Opt3.AutoSize = True
        Me.Opt3.Location = New System.Drawing.Point(200, 8)
        Me.Opt3.Name = "Opt3"
        Me.Opt3.Size = New System.Drawing.Size(105, 17)
        Me.Opt3.TabIndex = 10
        Me.Opt3.TabStop = true
        Me.Opt3.Text = "Northern Ireland"
        Me.Opt3.UseVisualStyleBackColor = true
        '
        'Opt2
        '
        Me.Opt2.AutoSize = True
        Me.Opt2.Location = New System.Drawing.Point(127, 8)
        Me.Opt2.Name = "Opt2"
        Me.Opt2.Size = New System.Drawing.Size(66, 17)
        Me.Opt2.TabIndex = 11
        Me.Opt2.TabStop = true
        Me.Opt2.Text = "Scotland"
        Me.Opt2.UseVisualStyleBackColor = true
        '
        'Opt1
        '
        Me.Opt1.AutoSize = True
        Me.Opt1.Location = New System.Drawing.Point(3, 8)
        Me.Opt1.Name = "Opt1"
        Me.Opt1.Size = New System.Drawing.Size(116, 17)
        Me.Opt1.TabIndex = 10
        Me.Opt1.TabStop = true
        Me.Opt1.Text = "England and Wales"
        Me.Opt1.UseVisualStyleBackColor = true
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Company Type"
        '
        'txtCompanyNumber
        '
        Me.txtCompanyNumber.Location = New System.Drawing.Point(8, 64)
        Me.txtCompanyNumber.MaxLength = 8
        Me.txtCompanyNumber.Name = "txtCompanyNumber"
        Me.txtCompanyNumber.Size = New System.Drawing.Size(164, 21)
        Me.txtCompanyNumber.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtCompanyNumber, "Enter the company number ")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Company Number"
        '
        'TxtCompanyName
        '
        Me.TxtCompanyName.Location = New System.Drawing.Point(8, 25)
        Me.TxtCompanyName.MaxLength = 160
        Me.TxtCompanyName.Name = "TxtCompanyName"
        Me.TxtCompanyName.Size = New System.Drawing.Size(307, 21)
        Me.TxtCompanyName.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.TxtCompanyName, "Enter the name of the company to be submitted")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Company Name"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.preview1
        Me.Button1.Location = New System.Drawing.Point(416, 269)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 24)
        Me.Button1.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.Button1, "Preview the selected file")
        Me.Button1.UseVisualStyleBackColor = true
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Image = My.Resources.Resources._select
        Me.BtnBrowse.Location = New System.Drawing.Point(390, 269)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(27, 24)
        Me.BtnBrowse.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.BtnBrowse, "Browse for xhtml file")
        Me.BtnBrowse.UseVisualStyleBackColor = true
        '
        'BtnSubmit
        '
        Me.BtnSubmit.Image = My.Resources.Resources.Play
        Me.BtnSubmit.Location = New System.Drawing.Point(397, 296)
        Me.BtnSubmit.Name = "BtnSubmit"
        Me.BtnSubmit.Size = New System.Drawing.Size(74, 31)
        Me.BtnSubmit.TabIndex = 17
        Me.BtnSubmit.Text = "Submit"
        Me.BtnSubmit.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTip1.SetToolTip(Me.BtnSubmit, "Submit the file/entered information to Companies House")
        Me.BtnSubmit.UseVisualStyleBackColor = true
        '
        'Submission
        '
        Me.Submission.Controls.Add(Me.Label3)
        Me.Submission.Controls.Add(Me.RtfSubmit)
        Me.Submission.Location = New System.Drawing.Point(4, 22)
        Me.Submission.Name = "Submission"
        Me.Submission.Padding = New System.Windows.Forms.Padding(3)
        Me.Submission.Size = New System.Drawing.Size(646, 377)
        Me.Submission.TabIndex = 1
        Me.Submission.Text = "Submission"
        Me.Submission.UseVisualStyleBackColor = true
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Submission Details"
        '
        'RtfSubmit
        '
        Me.RtfSubmit.BackColor = System.Drawing.Color.White
        Me.RtfSubmit.Location = New System.Drawing.Point(3, 19)
        Me.RtfSubmit.Name = "RtfSubmit"
        Me.RtfSubmit.ReadOnly = true
        Me.RtfSubmit.Size = New System.Drawing.Size(610, 355)
        Me.RtfSubmit.TabIndex = 16
        Me.RtfSubmit.Text = ""
        '
        'History
        '
        Me.History.Controls.Add(Me.BtnFilter)
        Me.History.Controls.Add(Me.cboFilter)
        Me.History.Controls.Add(Me.ChkHidenon)
        Me.History.Controls.Add(Me.Label12)
        Me.History.Controls.Add(Me.DBGrdHistory)
        Me.History.Location = New System.Drawing.Point(4, 22)
        Me.History.Name = "History"
        Me.History.Size = New System.Drawing.Size(646, 377)
        Me.History.TabIndex = 3
        Me.History.Text = "History"
        Me.History.UseVisualStyleBackColor = true
        '
        'BtnFilter
        '
        Me.BtnFilter.Image = My.Resources.Resources.preview
        Me.BtnFilter.Location = New System.Drawing.Point(557, 4)
        Me.BtnFilter.Name = "BtnFilter"
        Me.BtnFilter.Size = New System.Drawing.Size(25, 24)
        Me.BtnFilter.TabIndex = 19
        Me.BtnFilter.UseVisualStyleBackColor = true
        '
        'cboFilter
        '
        Me.cboFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter.FormattingEnabled = true
        Me.cboFilter.Items.AddRange(New Object() {"ALL", "ACCEPT", "PENDING", "ERROR"})
        Me.cboFilter.Location = New System.Drawing.Point(425, 5)
        Me.cboFilter.Name = "cboFilter"
        Me.cboFilter.Size = New System.Drawing.Size(132, 21)
        Me.cboFilter.TabIndex = 18
        '
        'ChkHidenon
        '
        Me.ChkHidenon.AutoSize = True
        Me.ChkHidenon.Location = New System.Drawing.Point(287, 8)
        Me.ChkHidenon.Name = "ChkHidenon"
        Me.ChkHidenon.Size = New System.Drawing.Size(115, 17)
        Me.ChkHidenon.TabIndex = 17
        Me.ChkHidenon.Text = "Hide status checks"
        Me.ChkHidenon.UseVisualStyleBackColor = true
        Me.ChkHidenon.Visible = false
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Green
        Me.Label12.Location = New System.Drawing.Point(3, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(196, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Double click a row  for more information"
        '
        'DBGrdHistory
        '
        Me.DBGrdHistory.AllowUserToAddRows = false
        Me.DBGrdHistory.AllowUserToDeleteRows = false
        Me.DBGrdHistory.AllowUserToResizeRows = false
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DBGrdHistory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DBGrdHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.PaleTurquoise
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DBGrdHistory.DefaultCellStyle = DataGridViewCellStyle2
        Me.DBGrdHistory.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DBGrdHistory.Location = New System.Drawing.Point(3, 28)
        Me.DBGrdHistory.MultiSelect = false
        Me.DBGrdHistory.Name = "DBGrdHistory"
        Me.DBGrdHistory.ReadOnly = true
        Me.DBGrdHistory.RowHeadersVisible = false
        Me.DBGrdHistory.ShowEditingIcon = false
        Me.DBGrdHistory.Size = New System.Drawing.Size(608, 353)
        Me.DBGrdHistory.TabIndex = 20
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.LightGray
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ConfigureToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(654, 24)
        Me.MenuStrip1.TabIndex = 8
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ConfigureToolStripMenuItem
        '
        Me.ConfigureToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangeTransactionIDToolStripMenuItem})
        Me.ConfigureToolStripMenuItem.Name = "ConfigureToolStripMenuItem"
        Me.ConfigureToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.ConfigureToolStripMenuItem.Text = "Configure"
        '
        'ChangeTransactionIDToolStripMenuItem
        '
        Me.ChangeTransactionIDToolStripMenuItem.Name = "ChangeTransactionIDToolStripMenuItem"
        Me.ChangeTransactionIDToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ChangeTransactionIDToolStripMenuItem.Text = "Change Transaction ID"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'PanelDisclaim
        '
        Me.PanelDisclaim.Controls.Add(Me.Label13)
        Me.PanelDisclaim.Controls.Add(Me.BtnDisclaim)
        Me.PanelDisclaim.Controls.Add(Me.Label9)
        Me.PanelDisclaim.Location = New System.Drawing.Point(0, 0)
        Me.PanelDisclaim.Name = "PanelDisclaim"
        Me.PanelDisclaim.Size = New System.Drawing.Size(845, 546)
        Me.PanelDisclaim.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label13.Location = New System.Drawing.Point(44, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(497, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Terms of Usage"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'BtnDisclaim
        '
        Me.BtnDisclaim.Location = New System.Drawing.Point(44, 212)
        Me.BtnDisclaim.Name = "BtnDisclaim"
        Me.BtnDisclaim.Size = New System.Drawing.Size(497, 34)
        Me.BtnDisclaim.TabIndex = 2
        Me.BtnDisclaim.Text = "I AGREE TO THE TERMS OF USAGE DISPLAYED ABOVE."
        Me.BtnDisclaim.UseVisualStyleBackColor = true
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Green
        Me.Label9.Location = New System.Drawing.Point(41, 51)
        Me.Label9.Margin = New System.Windows.Forms.Padding(500)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(20)
        Me.Label9.Size = New System.Drawing.Size(500, 149)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'FrmBrowse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 430)
        Me.Controls.Add(Me.PanelDisclaim)
        Me.Controls.Add(Me.TbControl)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "FrmBrowse"
        Me.Text = "Lanviria Companies House Filer"
        Me.TbControl.ResumeLayout(false)
        Me.Details.ResumeLayout(false)
        Me.Details.PerformLayout
        Me.lblCompinfo.ResumeLayout(false)
        Me.lblCompinfo.PerformLayout
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.Submission.ResumeLayout(false)
        Me.Submission.PerformLayout
        Me.History.ResumeLayout(false)
        Me.History.PerformLayout
        CType(Me.DBGrdHistory,System.ComponentModel.ISupportInitialize).EndInit
        Me.MenuStrip1.ResumeLayout(false)
        Me.MenuStrip1.PerformLayout
        Me.PanelDisclaim.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TbControl As System.Windows.Forms.TabControl
    Friend WithEvents Details As System.Windows.Forms.TabPage
    Friend WithEvents Submission As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtUname As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RtfSubmit As System.Windows.Forms.RichTextBox
    Friend WithEvents lblCompinfo As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Opt3 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt2 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents BtnSubmit As System.Windows.Forms.Button
    Friend WithEvents TxtCompAuth As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents History As System.Windows.Forms.TabPage
    Friend WithEvents DBGrdHistory As System.Windows.Forms.DataGridView
    Friend WithEvents lblNumerics As System.Windows.Forms.Label
    Friend WithEvents lblwarn As System.Windows.Forms.Label
    Friend WithEvents lblcomp As System.Windows.Forms.Label
    Friend WithEvents lblcomp2 As System.Windows.Forms.Label
    Friend WithEvents Opt4 As System.Windows.Forms.RadioButton
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents btnCheckOnline As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents TxtHtmlPath As System.Windows.Forms.TextBox
    Friend WithEvents cboSubmission As System.Windows.Forms.ComboBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents BtnViewDetails As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblemail As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeTransactionIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChkHidenon As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DTAccountSigned As System.Windows.Forms.DateTimePicker
    Friend WithEvents BtnFilter As System.Windows.Forms.Button
    Friend WithEvents cboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents WBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents lblDateError As System.Windows.Forms.Label
    Friend WithEvents PanelDisclaim As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents BtnDisclaim As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label

End Class
