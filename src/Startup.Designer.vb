<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Startup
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label_OSVersion = New System.Windows.Forms.Label()
        Me.Label_VersionNumber = New System.Windows.Forms.Label()
        Me.Label_Bit_Artchitechture = New System.Windows.Forms.Label()
        Me.Button_Repair = New System.Windows.Forms.Button()
        Me.Label_Status = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label_OSVersion
        '
        Me.Label_OSVersion.AutoSize = True
        Me.Label_OSVersion.Location = New System.Drawing.Point(12, 15)
        Me.Label_OSVersion.Name = "Label_OSVersion"
        '
        'Label_VersionNumber
        '
        Me.Label_VersionNumber.AutoSize = True
        Me.Label_VersionNumber.Location = New System.Drawing.Point(12, 40)
        Me.Label_VersionNumber.Name = "Label_VersionNumber"
        '
        'Label_Bit_Artchitechture
        '
        Me.Label_Bit_Artchitechture.AutoSize = True
        Me.Label_Bit_Artchitechture.Location = New System.Drawing.Point(12, 65)
        Me.Label_Bit_Artchitechture.Name = "Label_Bit_Artchitechture"
        '
        'Button_Repair
        '
        Me.Button_Repair.Location = New System.Drawing.Point(12, 95)
        Me.Button_Repair.Name = "Button_Repair"
        Me.Button_Repair.Size = New System.Drawing.Size(200, 30)
        Me.Button_Repair.Text = "Repair Print Spooler"
        Me.Button_Repair.UseVisualStyleBackColor = True
        '
        'Label_Status
        '
        Me.Label_Status.Location = New System.Drawing.Point(12, 135)
        Me.Label_Status.Name = "Label_Status"
        Me.Label_Status.Size = New System.Drawing.Size(400, 40)
        '
        'Startup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 185)
        Me.Controls.Add(Me.Label_OSVersion)
        Me.Controls.Add(Me.Label_VersionNumber)
        Me.Controls.Add(Me.Label_Bit_Artchitechture)
        Me.Controls.Add(Me.Button_Repair)
        Me.Controls.Add(Me.Label_Status)
        Me.Name = "Startup"
        Me.Text = "Print Spooler Repair Tool"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_OSVersion As System.Windows.Forms.Label
    Friend WithEvents Label_VersionNumber As System.Windows.Forms.Label
    Friend WithEvents Label_Bit_Artchitechture As System.Windows.Forms.Label
    Friend WithEvents Button_Repair As System.Windows.Forms.Button
    Friend WithEvents Label_Status As System.Windows.Forms.Label
End Class
