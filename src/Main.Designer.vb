<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.Pbimage = New System.Windows.Forms.PictureBox()
        Me.BtnOpen = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LbSaveFormat = New System.Windows.Forms.ListBox()
        CType(Me.Pbimage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Pbimage
        '
        Me.Pbimage.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Pbimage.Location = New System.Drawing.Point(103, 12)
        Me.Pbimage.Name = "Pbimage"
        Me.Pbimage.Size = New System.Drawing.Size(445, 331)
        Me.Pbimage.TabIndex = 1
        Me.Pbimage.TabStop = False
        '
        'BtnOpen
        '
        Me.BtnOpen.Location = New System.Drawing.Point(12, 12)
        Me.BtnOpen.Name = "BtnOpen"
        Me.BtnOpen.Size = New System.Drawing.Size(85, 23)
        Me.BtnOpen.TabIndex = 3
        Me.BtnOpen.Text = "Open"
        Me.BtnOpen.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(12, 181)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(85, 23)
        Me.BtnSave.TabIndex = 4
        Me.BtnSave.Text = "Save"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "lbl"
        '
        'LbSaveFormat
        '
        Me.LbSaveFormat.FormattingEnabled = True
        Me.LbSaveFormat.Items.AddRange(New Object() {"Gif", "Jpeg", "Png", "Bmp", "MemoryBmp", "Tiff", "Wmf", "Emf", "Exif"})
        Me.LbSaveFormat.Location = New System.Drawing.Point(12, 80)
        Me.LbSaveFormat.Name = "LbSaveFormat"
        Me.LbSaveFormat.Size = New System.Drawing.Size(82, 95)
        Me.LbSaveFormat.TabIndex = 7
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 359)
        Me.Controls.Add(Me.LbSaveFormat)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnOpen)
        Me.Controls.Add(Me.Pbimage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main"
        Me.Text = "Image Converter Free"
        CType(Me.Pbimage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Pbimage As System.Windows.Forms.PictureBox
    Friend WithEvents BtnOpen As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LbSaveFormat As System.Windows.Forms.ListBox
End Class
