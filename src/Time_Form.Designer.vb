<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Time_Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Time_Form))
        Me.Minus05 = New System.Windows.Forms.Button()
        Me.CommonShift = New System.Windows.Forms.Label()
        Me.Minus02 = New System.Windows.Forms.Button()
        Me.Plus02 = New System.Windows.Forms.Button()
        Me.Plus1 = New System.Windows.Forms.Button()
        Me.Null = New System.Windows.Forms.Button()
        Me.UnFocusBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Minus05
        '
        Me.Minus05.BackColor = System.Drawing.SystemColors.Control
        Me.Minus05.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Minus05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Minus05.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Minus05.ForeColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Minus05.Image = CType(resources.GetObject("Minus05.Image"), System.Drawing.Image)
        Me.Minus05.Location = New System.Drawing.Point(0, 0)
        Me.Minus05.Name = "Minus05"
        Me.Minus05.Size = New System.Drawing.Size(61, 28)
        Me.Minus05.TabIndex = 2
        Me.Minus05.Text = "- 0,5"
        Me.Minus05.UseVisualStyleBackColor = False
        '
        'CommonShift
        '
        Me.CommonShift.BackColor = System.Drawing.Color.Transparent
        Me.CommonShift.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CommonShift.ForeColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.CommonShift.Location = New System.Drawing.Point(67, 2)
        Me.CommonShift.Name = "CommonShift"
        Me.CommonShift.Size = New System.Drawing.Size(68, 26)
        Me.CommonShift.TabIndex = 1
        Me.CommonShift.Text = "0"
        Me.CommonShift.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Minus02
        '
        Me.Minus02.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Minus02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Minus02.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Minus02.ForeColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Minus02.Image = CType(resources.GetObject("Minus02.Image"), System.Drawing.Image)
        Me.Minus02.Location = New System.Drawing.Point(0, 34)
        Me.Minus02.Name = "Minus02"
        Me.Minus02.Size = New System.Drawing.Size(61, 28)
        Me.Minus02.TabIndex = 3
        Me.Minus02.Text = "- 0,2"
        Me.Minus02.UseVisualStyleBackColor = True
        '
        'Plus02
        '
        Me.Plus02.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Plus02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Plus02.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Plus02.ForeColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Plus02.Image = CType(resources.GetObject("Plus02.Image"), System.Drawing.Image)
        Me.Plus02.Location = New System.Drawing.Point(141, 34)
        Me.Plus02.Name = "Plus02"
        Me.Plus02.Size = New System.Drawing.Size(61, 28)
        Me.Plus02.TabIndex = 5
        Me.Plus02.Text = "+ 0,2"
        Me.Plus02.UseVisualStyleBackColor = True
        '
        'Plus1
        '
        Me.Plus1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Plus1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Plus1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Plus1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Plus1.Image = CType(resources.GetObject("Plus1.Image"), System.Drawing.Image)
        Me.Plus1.Location = New System.Drawing.Point(141, 0)
        Me.Plus1.Name = "Plus1"
        Me.Plus1.Size = New System.Drawing.Size(61, 28)
        Me.Plus1.TabIndex = 4
        Me.Plus1.Text = "+ 1"
        Me.Plus1.UseVisualStyleBackColor = True
        '
        'Null
        '
        Me.Null.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Null.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Null.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Null.ForeColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.Null.Image = CType(resources.GetObject("Null.Image"), System.Drawing.Image)
        Me.Null.Location = New System.Drawing.Point(67, 34)
        Me.Null.Name = "Null"
        Me.Null.Size = New System.Drawing.Size(68, 28)
        Me.Null.TabIndex = 1
        Me.Null.Text = "Q"
        Me.Null.UseVisualStyleBackColor = True
        '
        'UnFocusBtn
        '
        Me.UnFocusBtn.Location = New System.Drawing.Point(290, 18)
        Me.UnFocusBtn.Name = "UnFocusBtn"
        Me.UnFocusBtn.Size = New System.Drawing.Size(75, 23)
        Me.UnFocusBtn.TabIndex = 0
        Me.UnFocusBtn.Text = "UnFocusBtn"
        Me.UnFocusBtn.UseVisualStyleBackColor = True
        '
        'Time_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(203, 63)
        Me.Controls.Add(Me.UnFocusBtn)
        Me.Controls.Add(Me.CommonShift)
        Me.Controls.Add(Me.Null)
        Me.Controls.Add(Me.Plus1)
        Me.Controls.Add(Me.Plus02)
        Me.Controls.Add(Me.Minus02)
        Me.Controls.Add(Me.Minus05)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(210, 185)
        Me.MaximizeBox = False
        Me.Name = "Time_Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "  MicroTimeShift"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Minus05 As System.Windows.Forms.Button
    Friend WithEvents CommonShift As System.Windows.Forms.Label
    Friend WithEvents Minus02 As System.Windows.Forms.Button
    Friend WithEvents Plus02 As System.Windows.Forms.Button
    Friend WithEvents Plus1 As System.Windows.Forms.Button
    Friend WithEvents Null As System.Windows.Forms.Button
    Friend WithEvents UnFocusBtn As System.Windows.Forms.Button
End Class
