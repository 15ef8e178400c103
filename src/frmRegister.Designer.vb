<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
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
        Me.lblTrialCode = New System.Windows.Forms.Label
        Me.txtTrialCode = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtEmailAddr = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnGetTrialCode = New System.Windows.Forms.Button
        Me.txtEmailAddr2 = New System.Windows.Forms.TextBox
        Me.lblEmailAddr2 = New System.Windows.Forms.Label
        Me.txtMsg = New System.Windows.Forms.TextBox
        Me.txtLicense = New System.Windows.Forms.TextBox
        Me.lblLicense = New System.Windows.Forms.Label
        Me.btnGetLicense = New System.Windows.Forms.Button
        Me.btnSaveLicense = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblTrialCode
        '
        Me.lblTrialCode.AutoSize = True
        Me.lblTrialCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrialCode.Location = New System.Drawing.Point(9, 130)
        Me.lblTrialCode.Name = "lblTrialCode"
        Me.lblTrialCode.Size = New System.Drawing.Size(80, 18)
        Me.lblTrialCode.TabIndex = 0
        Me.lblTrialCode.Text = "Trial Code:"
        '
        'txtTrialCode
        '
        Me.txtTrialCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTrialCode.Location = New System.Drawing.Point(12, 153)
        Me.txtTrialCode.Name = "txtTrialCode"
        Me.txtTrialCode.ReadOnly = True
        Me.txtTrialCode.Size = New System.Drawing.Size(267, 24)
        Me.txtTrialCode.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(304, 12)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtEmailAddr
        '
        Me.txtEmailAddr.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddr.Location = New System.Drawing.Point(12, 32)
        Me.txtEmailAddr.Name = "txtEmailAddr"
        Me.txtEmailAddr.Size = New System.Drawing.Size(267, 24)
        Me.txtEmailAddr.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 18)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Your Email Address:"
        '
        'btnGetTrialCode
        '
        Me.btnGetTrialCode.Location = New System.Drawing.Point(304, 42)
        Me.btnGetTrialCode.Name = "btnGetTrialCode"
        Me.btnGetTrialCode.Size = New System.Drawing.Size(75, 36)
        Me.btnGetTrialCode.TabIndex = 6
        Me.btnGetTrialCode.Text = "Get Trial Code"
        Me.btnGetTrialCode.UseVisualStyleBackColor = True
        '
        'txtEmailAddr2
        '
        Me.txtEmailAddr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddr2.Location = New System.Drawing.Point(12, 92)
        Me.txtEmailAddr2.Name = "txtEmailAddr2"
        Me.txtEmailAddr2.Size = New System.Drawing.Size(267, 24)
        Me.txtEmailAddr2.TabIndex = 1
        '
        'lblEmailAddr2
        '
        Me.lblEmailAddr2.AutoSize = True
        Me.lblEmailAddr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailAddr2.Location = New System.Drawing.Point(9, 69)
        Me.lblEmailAddr2.Name = "lblEmailAddr2"
        Me.lblEmailAddr2.Size = New System.Drawing.Size(203, 18)
        Me.lblEmailAddr2.TabIndex = 8
        Me.lblEmailAddr2.Text = "Re-enter Your Email Address:"
        '
        'txtMsg
        '
        Me.txtMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMsg.Location = New System.Drawing.Point(12, 201)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.ReadOnly = True
        Me.txtMsg.Size = New System.Drawing.Size(367, 75)
        Me.txtMsg.TabIndex = 9
        '
        'txtLicense
        '
        Me.txtLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicense.Location = New System.Drawing.Point(43, 153)
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(267, 24)
        Me.txtLicense.TabIndex = 11
        Me.txtLicense.Visible = False
        '
        'lblLicense
        '
        Me.lblLicense.AutoSize = True
        Me.lblLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicense.Location = New System.Drawing.Point(92, 130)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(103, 18)
        Me.lblLicense.TabIndex = 10
        Me.lblLicense.Text = "License Code:"
        Me.lblLicense.Visible = False
        '
        'btnGetLicense
        '
        Me.btnGetLicense.Location = New System.Drawing.Point(304, 87)
        Me.btnGetLicense.Name = "btnGetLicense"
        Me.btnGetLicense.Size = New System.Drawing.Size(75, 36)
        Me.btnGetLicense.TabIndex = 12
        Me.btnGetLicense.Text = "Get License Code"
        Me.btnGetLicense.UseVisualStyleBackColor = True
        '
        'btnSaveLicense
        '
        Me.btnSaveLicense.Location = New System.Drawing.Point(304, 141)
        Me.btnSaveLicense.Name = "btnSaveLicense"
        Me.btnSaveLicense.Size = New System.Drawing.Size(75, 36)
        Me.btnSaveLicense.TabIndex = 13
        Me.btnSaveLicense.Text = "Save License"
        Me.btnSaveLicense.UseVisualStyleBackColor = True
        '
        'frmRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(387, 288)
        Me.Controls.Add(Me.btnSaveLicense)
        Me.Controls.Add(Me.btnGetLicense)
        Me.Controls.Add(Me.txtLicense)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.txtMsg)
        Me.Controls.Add(Me.txtEmailAddr2)
        Me.Controls.Add(Me.lblEmailAddr2)
        Me.Controls.Add(Me.btnGetTrialCode)
        Me.Controls.Add(Me.txtEmailAddr)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtTrialCode)
        Me.Controls.Add(Me.lblTrialCode)
        Me.Name = "frmRegister"
        Me.Text = "Registration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTrialCode As System.Windows.Forms.Label
    Friend WithEvents txtTrialCode As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtEmailAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnGetTrialCode As System.Windows.Forms.Button
    Friend WithEvents txtEmailAddr2 As System.Windows.Forms.TextBox
    Friend WithEvents lblEmailAddr2 As System.Windows.Forms.Label
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents btnGetLicense As System.Windows.Forms.Button
    Friend WithEvents btnSaveLicense As System.Windows.Forms.Button
End Class
