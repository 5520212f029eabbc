<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPoller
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPoller))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chknoshow = New System.Windows.Forms.CheckBox()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnPoller = New System.Windows.Forms.Button()
        Me.chkonstartup = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(337, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Lanviria Companies House Filing Checker is not running on the system"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(318, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Click here to launch the Lanviria Companies House Filing Checker"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Green
        Me.Label3.Location = New System.Drawing.Point(12, 135)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(290, 48)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Lanviria Companies House Filing Checker is an application that sits in the taskbar" & _
    " and at a specified interval checks to see if any of the pending items can be up" & _
    "dated"
        '
        'chknoshow
        '
        Me.chknoshow.AutoSize = True
        Me.chknoshow.Location = New System.Drawing.Point(15, 186)
        Me.chknoshow.Name = "chknoshow"
        Me.chknoshow.Size = New System.Drawing.Size(127, 17)
        Me.chknoshow.TabIndex = 3
        Me.chknoshow.Text = "Don't show this again"
        Me.chknoshow.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.Image = My.Resources.Resources.close
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClose.Location = New System.Drawing.Point(327, 173)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(85, 30)
        Me.BtnClose.TabIndex = 4
        Me.BtnClose.Text = "Close"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnPoller
        '
        Me.BtnPoller.Image = My.Resources.Resources.lanviria
        Me.BtnPoller.Location = New System.Drawing.Point(357, 33)
        Me.BtnPoller.Name = "BtnPoller"
        Me.BtnPoller.Size = New System.Drawing.Size(55, 41)
        Me.BtnPoller.TabIndex = 1
        Me.BtnPoller.UseVisualStyleBackColor = True
        '
        'chkonstartup
        '
        Me.chkonstartup.Location = New System.Drawing.Point(15, 80)
        Me.chkonstartup.Name = "chkonstartup"
        Me.chkonstartup.Size = New System.Drawing.Size(368, 46)
        Me.chkonstartup.TabIndex = 2
        Me.chkonstartup.Text = "Click here to launch the Lanviria Companies House Filling Checker on Windows start" & _
    "up"
        Me.chkonstartup.UseVisualStyleBackColor = True
        '
        'FrmPoller
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 215)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnPoller)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkonstartup)
        Me.Controls.Add(Me.chknoshow)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPoller"
        Me.Text = "Outstanding Pending Items"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnPoller As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chknoshow As System.Windows.Forms.CheckBox
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents chkonstartup As System.Windows.Forms.CheckBox
End Class
