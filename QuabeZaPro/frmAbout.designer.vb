<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.pnFrame_t = New System.Windows.Forms.Panel
        Me.pnFrame_t_r = New System.Windows.Forms.Panel
        Me.pnFrame_t_l = New System.Windows.Forms.Panel
        Me.pnFrame_b = New System.Windows.Forms.Panel
        Me.pnFrame_b_r = New System.Windows.Forms.Panel
        Me.pnFrame_b_l = New System.Windows.Forms.Panel
        Me.pnFrame_l = New System.Windows.Forms.Panel
        Me.pnFrame_r = New System.Windows.Forms.Panel
        Me.lbProgVer = New System.Windows.Forms.Label
        Me.lbCopyright = New System.Windows.Forms.Label
        Me.cmdContactEmail = New System.Windows.Forms.Button
        Me.lbInfo1 = New System.Windows.Forms.Label
        Me.lbInfo2 = New System.Windows.Forms.Label
        Me.lbBottLogo = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.pnMain = New System.Windows.Forms.Panel
        Me.pnFrame_t.SuspendLayout()
        Me.pnFrame_b.SuspendLayout()
        Me.pnMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnFrame_t
        '
        Me.pnFrame_t.BackgroundImage = My.Resources.frame_t
        Me.pnFrame_t.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_t.Controls.Add(Me.pnFrame_t_r)
        Me.pnFrame_t.Controls.Add(Me.pnFrame_t_l)
        Me.pnFrame_t.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFrame_t.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_t.Name = "pnFrame_t"
        Me.pnFrame_t.Size = New System.Drawing.Size(319, 9)
        Me.pnFrame_t.TabIndex = 0
        '
        'pnFrame_t_r
        '
        Me.pnFrame_t_r.BackgroundImage = My.Resources.frame_t_r
        Me.pnFrame_t_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_t_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_t_r.Location = New System.Drawing.Point(310, 0)
        Me.pnFrame_t_r.Name = "pnFrame_t_r"
        Me.pnFrame_t_r.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_t_r.TabIndex = 4
        '
        'pnFrame_t_l
        '
        Me.pnFrame_t_l.BackgroundImage = My.Resources.frame_t_l
        Me.pnFrame_t_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_t_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_t_l.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_t_l.Name = "pnFrame_t_l"
        Me.pnFrame_t_l.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_t_l.TabIndex = 3
        '
        'pnFrame_b
        '
        Me.pnFrame_b.BackgroundImage = My.Resources.frame_b
        Me.pnFrame_b.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_b.Controls.Add(Me.pnFrame_b_r)
        Me.pnFrame_b.Controls.Add(Me.pnFrame_b_l)
        Me.pnFrame_b.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnFrame_b.Location = New System.Drawing.Point(0, 122)
        Me.pnFrame_b.Name = "pnFrame_b"
        Me.pnFrame_b.Size = New System.Drawing.Size(319, 9)
        Me.pnFrame_b.TabIndex = 1
        '
        'pnFrame_b_r
        '
        Me.pnFrame_b_r.BackgroundImage = My.Resources.frame_b_r
        Me.pnFrame_b_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_b_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_b_r.Location = New System.Drawing.Point(310, 0)
        Me.pnFrame_b_r.Name = "pnFrame_b_r"
        Me.pnFrame_b_r.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_b_r.TabIndex = 4
        '
        'pnFrame_b_l
        '
        Me.pnFrame_b_l.BackgroundImage = My.Resources.frame_b_l
        Me.pnFrame_b_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_b_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_b_l.Location = New System.Drawing.Point(0, 0)
        Me.pnFrame_b_l.Name = "pnFrame_b_l"
        Me.pnFrame_b_l.Size = New System.Drawing.Size(9, 9)
        Me.pnFrame_b_l.TabIndex = 3
        '
        'pnFrame_l
        '
        Me.pnFrame_l.BackgroundImage = My.Resources.frame_l
        Me.pnFrame_l.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_l.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFrame_l.Location = New System.Drawing.Point(0, 9)
        Me.pnFrame_l.Name = "pnFrame_l"
        Me.pnFrame_l.Size = New System.Drawing.Size(9, 113)
        Me.pnFrame_l.TabIndex = 2
        '
        'pnFrame_r
        '
        Me.pnFrame_r.BackgroundImage = My.Resources.frame_r
        Me.pnFrame_r.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnFrame_r.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnFrame_r.Location = New System.Drawing.Point(310, 9)
        Me.pnFrame_r.Name = "pnFrame_r"
        Me.pnFrame_r.Size = New System.Drawing.Size(9, 113)
        Me.pnFrame_r.TabIndex = 3
        '
        'lbProgVer
        '
        Me.lbProgVer.AutoSize = True
        Me.lbProgVer.BackColor = System.Drawing.Color.Transparent
        Me.lbProgVer.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbProgVer.ForeColor = System.Drawing.Color.Gray
        Me.lbProgVer.Location = New System.Drawing.Point(3, 0)
        Me.lbProgVer.Name = "lbProgVer"
        Me.lbProgVer.Size = New System.Drawing.Size(130, 25)
        Me.lbProgVer.TabIndex = 4
        Me.lbProgVer.Text = "QuabeZa v3.0"
        '
        'lbCopyright
        '
        Me.lbCopyright.AutoSize = True
        Me.lbCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lbCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCopyright.ForeColor = System.Drawing.Color.Gray
        Me.lbCopyright.Location = New System.Drawing.Point(7, 94)
        Me.lbCopyright.Name = "lbCopyright"
        Me.lbCopyright.Size = New System.Drawing.Size(209, 13)
        Me.lbCopyright.TabIndex = 5
        Me.lbCopyright.Text = "(C) Copyright 2005-2007 Dorvevio Pte Ltd"
        '
        'cmdContactEmail
        '
        Me.cmdContactEmail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdContactEmail.Location = New System.Drawing.Point(118, 63)
        Me.cmdContactEmail.Name = "cmdContactEmail"
        Me.cmdContactEmail.Size = New System.Drawing.Size(75, 23)
        Me.cmdContactEmail.TabIndex = 7
        Me.cmdContactEmail.Text = "Contact Us"
        Me.cmdContactEmail.UseVisualStyleBackColor = True
        '
        'lbInfo1
        '
        Me.lbInfo1.AutoSize = True
        Me.lbInfo1.BackColor = System.Drawing.Color.Transparent
        Me.lbInfo1.ForeColor = System.Drawing.Color.Gray
        Me.lbInfo1.Location = New System.Drawing.Point(7, 25)
        Me.lbInfo1.Name = "lbInfo1"
        Me.lbInfo1.Size = New System.Drawing.Size(186, 13)
        Me.lbInfo1.TabIndex = 8
        Me.lbInfo1.Text = "Brought to you by The QuabeZa Team"
        '
        'lbInfo2
        '
        Me.lbInfo2.AutoSize = True
        Me.lbInfo2.BackColor = System.Drawing.Color.Transparent
        Me.lbInfo2.ForeColor = System.Drawing.Color.Gray
        Me.lbInfo2.Location = New System.Drawing.Point(7, 38)
        Me.lbInfo2.Name = "lbInfo2"
        Me.lbInfo2.Size = New System.Drawing.Size(126, 13)
        Me.lbInfo2.TabIndex = 9
        Me.lbInfo2.Text = "http://www.palette-app.example"
        '
        'lbBottLogo
        '
        Me.lbBottLogo.BackColor = System.Drawing.Color.Transparent
        Me.lbBottLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbBottLogo.Image = My.Resources.quabeza
        Me.lbBottLogo.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lbBottLogo.Location = New System.Drawing.Point(0, 78)
        Me.lbBottLogo.Name = "lbBottLogo"
        Me.lbBottLogo.Size = New System.Drawing.Size(301, 35)
        Me.lbBottLogo.TabIndex = 18
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackgroundImage = My.Resources.close
        Me.cmdClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 2.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(287, 0)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(14, 14)
        Me.cmdClose.TabIndex = 19
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'pnMain
        '
        Me.pnMain.Controls.Add(Me.cmdContactEmail)
        Me.pnMain.Controls.Add(Me.lbCopyright)
        Me.pnMain.Controls.Add(Me.lbProgVer)
        Me.pnMain.Controls.Add(Me.lbBottLogo)
        Me.pnMain.Controls.Add(Me.cmdClose)
        Me.pnMain.Controls.Add(Me.lbInfo2)
        Me.pnMain.Controls.Add(Me.lbInfo1)
        Me.pnMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMain.Location = New System.Drawing.Point(9, 9)
        Me.pnMain.Name = "pnMain"
        Me.pnMain.Size = New System.Drawing.Size(301, 113)
        Me.pnMain.TabIndex = 20
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 131)
        Me.Controls.Add(Me.pnMain)
        Me.Controls.Add(Me.pnFrame_l)
        Me.Controls.Add(Me.pnFrame_r)
        Me.Controls.Add(Me.pnFrame_b)
        Me.Controls.Add(Me.pnFrame_t)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Us"
        Me.pnFrame_t.ResumeLayout(False)
        Me.pnFrame_b.ResumeLayout(False)
        Me.pnMain.ResumeLayout(False)
        Me.pnMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnFrame_t As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_t_r As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_t_l As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_b As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_b_l As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_l As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_r As System.Windows.Forms.Panel
    Friend WithEvents pnFrame_b_r As System.Windows.Forms.Panel
    Friend WithEvents lbProgVer As System.Windows.Forms.Label
    Friend WithEvents lbCopyright As System.Windows.Forms.Label
    Friend WithEvents cmdContactEmail As System.Windows.Forms.Button
    Friend WithEvents lbInfo1 As System.Windows.Forms.Label
    Friend WithEvents lbInfo2 As System.Windows.Forms.Label
    Friend WithEvents lbBottLogo As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents pnMain As System.Windows.Forms.Panel
End Class
