<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class config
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLatitude = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLongitude = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtGridSquare = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.rbKM = New System.Windows.Forms.RadioButton()
        Me.rbSM = New System.Windows.Forms.RadioButton()
        Me.rbNM = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Latitude ( S -)"
        '
        'txtLatitude
        '
        Me.txtLatitude.Location = New System.Drawing.Point(12, 34)
        Me.txtLatitude.Name = "txtLatitude"
        Me.txtLatitude.Size = New System.Drawing.Size(127, 20)
        Me.txtLatitude.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Longitude ( W -)"
        '
        'txtLongitude
        '
        Me.txtLongitude.Location = New System.Drawing.Point(12, 73)
        Me.txtLongitude.Name = "txtLongitude"
        Me.txtLongitude.Size = New System.Drawing.Size(127, 20)
        Me.txtLongitude.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Grid Square"
        '
        'txtGridSquare
        '
        Me.txtGridSquare.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGridSquare.Location = New System.Drawing.Point(12, 112)
        Me.txtGridSquare.Name = "txtGridSquare"
        Me.txtGridSquare.Size = New System.Drawing.Size(127, 20)
        Me.txtGridSquare.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(12, 161)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(55, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Accept"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(74, 161)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(65, 23)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Dismiss"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'rbKM
        '
        Me.rbKM.AutoSize = True
        Me.rbKM.Checked = True
        Me.rbKM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbKM.Location = New System.Drawing.Point(12, 141)
        Me.rbKM.Name = "rbKM"
        Me.rbKM.Size = New System.Drawing.Size(43, 17)
        Me.rbKM.TabIndex = 8
        Me.rbKM.TabStop = True
        Me.rbKM.Text = "KM"
        Me.rbKM.UseVisualStyleBackColor = True
        '
        'rbSM
        '
        Me.rbSM.AutoSize = True
        Me.rbSM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSM.Location = New System.Drawing.Point(54, 141)
        Me.rbSM.Name = "rbSM"
        Me.rbSM.Size = New System.Drawing.Size(43, 17)
        Me.rbSM.TabIndex = 9
        Me.rbSM.Text = "SM"
        Me.rbSM.UseVisualStyleBackColor = True
        '
        'rbNM
        '
        Me.rbNM.AutoSize = True
        Me.rbNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbNM.Location = New System.Drawing.Point(96, 141)
        Me.rbNM.Name = "rbNM"
        Me.rbNM.Size = New System.Drawing.Size(44, 17)
        Me.rbNM.TabIndex = 10
        Me.rbNM.Text = "NM"
        Me.rbNM.UseVisualStyleBackColor = True
        '
        'config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(150, 195)
        Me.Controls.Add(Me.rbNM)
        Me.Controls.Add(Me.rbSM)
        Me.Controls.Add(Me.rbKM)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtGridSquare)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtLongitude)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLatitude)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtLatitude As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtLongitude As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtGridSquare As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents rbKM As RadioButton
    Friend WithEvents rbSM As RadioButton
    Friend WithEvents rbNM As RadioButton
End Class
