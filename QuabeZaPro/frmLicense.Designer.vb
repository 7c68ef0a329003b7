<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicense))
        Me.lbUserName = New System.Windows.Forms.Label
        Me.lbSerialNumber = New System.Windows.Forms.Label
        Me.tbUserName = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbTrialNotice = New System.Windows.Forms.Label
        Me.cmdTry = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.tbSerialNum = New System.Windows.Forms.TextBox
        Me.cmdRegister = New System.Windows.Forms.Button
        Me.lbPurchaseNow = New System.Windows.Forms.Label
        Me.VBOLockIt = New AxVBOLock.AxLockIt
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.VBOLockIt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbUserName
        '
        Me.lbUserName.AutoSize = True
        Me.lbUserName.BackColor = System.Drawing.Color.Transparent
        Me.lbUserName.Location = New System.Drawing.Point(26, 121)
        Me.lbUserName.Name = "lbUserName"
        Me.lbUserName.Size = New System.Drawing.Size(63, 13)
        Me.lbUserName.TabIndex = 0
        Me.lbUserName.Text = "User Name:"
        '
        'lbSerialNumber
        '
        Me.lbSerialNumber.AutoSize = True
        Me.lbSerialNumber.BackColor = System.Drawing.Color.Transparent
        Me.lbSerialNumber.Location = New System.Drawing.Point(26, 145)
        Me.lbSerialNumber.Name = "lbSerialNumber"
        Me.lbSerialNumber.Size = New System.Drawing.Size(76, 13)
        Me.lbSerialNumber.TabIndex = 1
        Me.lbSerialNumber.Text = "Serial Number:"
        '
        'tbUserName
        '
        Me.tbUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbUserName.Location = New System.Drawing.Point(98, 119)
        Me.tbUserName.Name = "tbUserName"
        Me.tbUserName.Size = New System.Drawing.Size(268, 18)
        Me.tbUserName.TabIndex = 8
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(372, 119)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(83, 42)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Gray
        Me.Label3.Location = New System.Drawing.Point(11, 224)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(375, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "© Copyright 2005-2007 Dorvevio Pte Ltd. All rights reserved. Patent pending."
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Gray
        Me.Label4.Location = New System.Drawing.Point(25, 237)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(437, 47)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'lbTrialNotice
        '
        Me.lbTrialNotice.BackColor = System.Drawing.Color.Transparent
        Me.lbTrialNotice.ForeColor = System.Drawing.Color.Gray
        Me.lbTrialNotice.Location = New System.Drawing.Point(29, 118)
        Me.lbTrialNotice.Name = "lbTrialNotice"
        Me.lbTrialNotice.Size = New System.Drawing.Size(248, 59)
        Me.lbTrialNotice.TabIndex = 16
        Me.lbTrialNotice.Text = "Thank you for trying QuabeZa."
        Me.lbTrialNotice.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdTry
        '
        Me.cmdTry.Location = New System.Drawing.Point(283, 119)
        Me.cmdTry.Name = "cmdTry"
        Me.cmdTry.Size = New System.Drawing.Size(83, 42)
        Me.cmdTry.TabIndex = 15
        Me.cmdTry.Text = "Try"
        Me.cmdTry.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackgroundImage = My.Resources.Resources.close
        Me.cmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.FlatAppearance.BorderSize = 0
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 2.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(474, 12)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(14, 14)
        Me.cmdExit.TabIndex = 17
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'tbSerialNum
        '
        Me.tbSerialNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSerialNum.Location = New System.Drawing.Point(98, 143)
        Me.tbSerialNum.Name = "tbSerialNum"
        Me.tbSerialNum.Size = New System.Drawing.Size(268, 18)
        Me.tbSerialNum.TabIndex = 18
        '
        'cmdRegister
        '
        Me.cmdRegister.Location = New System.Drawing.Point(372, 119)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(83, 42)
        Me.cmdRegister.TabIndex = 19
        Me.cmdRegister.Text = "Register"
        Me.cmdRegister.UseVisualStyleBackColor = True
        '
        'lbPurchaseNow
        '
        Me.lbPurchaseNow.AutoSize = True
        Me.lbPurchaseNow.BackColor = System.Drawing.Color.Transparent
        Me.lbPurchaseNow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbPurchaseNow.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPurchaseNow.Location = New System.Drawing.Point(143, 164)
        Me.lbPurchaseNow.Name = "lbPurchaseNow"
        Me.lbPurchaseNow.Size = New System.Drawing.Size(223, 13)
        Me.lbPurchaseNow.TabIndex = 20
        Me.lbPurchaseNow.Text = "Do not have a Serial Number? Purchase Now."
        '
        'VBOLockIt
        '
        Me.VBOLockIt.Location = New System.Drawing.Point(447, 258)
        Me.VBOLockIt.Name = "VBOLockIt"
        Me.VBOLockIt.OcxState = CType(resources.GetObject("VBOLockIt.OcxState"), System.Windows.Forms.AxHost.State)
        Me.VBOLockIt.Size = New System.Drawing.Size(53, 45)
        Me.VBOLockIt.TabIndex = 21
        Me.VBOLockIt.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(26, 279)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Logo design by Jane Doe."
        '
        'frmLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.screen_504x307
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.cmdExit
        Me.ClientSize = New System.Drawing.Size(504, 307)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.VBOLockIt)
        Me.Controls.Add(Me.lbPurchaseNow)
        Me.Controls.Add(Me.cmdRegister)
        Me.Controls.Add(Me.tbSerialNum)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdTry)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lbUserName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbSerialNumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbUserName)
        Me.Controls.Add(Me.lbTrialNotice)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLicense"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Manager"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Magenta
        CType(Me.VBOLockIt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbUserName As System.Windows.Forms.Label
    Friend WithEvents lbSerialNumber As System.Windows.Forms.Label
    Friend WithEvents tbUserName As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbTrialNotice As System.Windows.Forms.Label
    Friend WithEvents cmdTry As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents tbSerialNum As System.Windows.Forms.TextBox
    Friend WithEvents cmdRegister As System.Windows.Forms.Button
    Friend WithEvents lbPurchaseNow As System.Windows.Forms.Label
    Friend WithEvents VBOLockIt As AxVBOLock.AxLockIt
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
