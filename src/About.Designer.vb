<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.picBoxBanner = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblVersionValue = New System.Windows.Forms.Label()
        Me.lblCopyrightValue = New System.Windows.Forms.Label()
        Me.lblCompanyNameValue = New System.Windows.Forms.Label()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblEveryDay = New System.Windows.Forms.Label()
        CType(Me.picBoxBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picBoxBanner
        '
        Me.picBoxBanner.Image = CType(resources.GetObject("picBoxBanner.Image"), System.Drawing.Image)
        Me.picBoxBanner.Location = New System.Drawing.Point(55, 54)
        Me.picBoxBanner.Name = "picBoxBanner"
        Me.picBoxBanner.Size = New System.Drawing.Size(126, 64)
        Me.picBoxBanner.TabIndex = 0
        Me.picBoxBanner.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(30, 183)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label1.MaximumSize = New System.Drawing.Size(0, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(182, 14)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Tutti i diritti riservati"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersionValue
        '
        Me.lblVersionValue.AutoSize = True
        Me.lblVersionValue.BackColor = System.Drawing.Color.Transparent
        Me.lblVersionValue.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionValue.Location = New System.Drawing.Point(128, 126)
        Me.lblVersionValue.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblVersionValue.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblVersionValue.Name = "lblVersionValue"
        Me.lblVersionValue.Size = New System.Drawing.Size(48, 16)
        Me.lblVersionValue.TabIndex = 13
        Me.lblVersionValue.Text = "0.0.0"
        Me.lblVersionValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCopyrightValue
        '
        Me.lblCopyrightValue.AutoSize = True
        Me.lblCopyrightValue.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyrightValue.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyrightValue.Location = New System.Drawing.Point(45, 162)
        Me.lblCopyrightValue.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblCopyrightValue.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblCopyrightValue.Name = "lblCopyrightValue"
        Me.lblCopyrightValue.Size = New System.Drawing.Size(40, 16)
        Me.lblCopyrightValue.TabIndex = 14
        Me.lblCopyrightValue.Text = "20xx"
        Me.lblCopyrightValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompanyNameValue
        '
        Me.lblCompanyNameValue.AutoSize = True
        Me.lblCompanyNameValue.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyNameValue.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyNameValue.Location = New System.Drawing.Point(128, 142)
        Me.lblCompanyNameValue.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblCompanyNameValue.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblCompanyNameValue.Name = "lblCompanyNameValue"
        Me.lblCompanyNameValue.Size = New System.Drawing.Size(96, 16)
        Me.lblCompanyNameValue.TabIndex = 15
        Me.lblCompanyNameValue.Text = "SOLMEMEX S.n.c."
        Me.lblCompanyNameValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.lblCompanyName.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyName.Location = New System.Drawing.Point(15, 142)
        Me.lblCompanyName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblCompanyName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(104, 16)
        Me.lblCompanyName.TabIndex = 11
        Me.lblCompanyName.Text = "Nome società"
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(15, 126)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblVersion.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(72, 16)
        Me.lblVersion.TabIndex = 9
        Me.lblVersion.Text = "Versione"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEveryDay
        '
        Me.lblEveryDay.BackColor = System.Drawing.Color.Transparent
        Me.lblEveryDay.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEveryDay.Location = New System.Drawing.Point(18, 8)
        Me.lblEveryDay.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblEveryDay.MaximumSize = New System.Drawing.Size(206, 35)
        Me.lblEveryDay.Name = "lblEveryDay"
        Me.lblEveryDay.Size = New System.Drawing.Size(206, 35)
        Me.lblEveryDay.TabIndex = 17
        Me.lblEveryDay.Text = "La curiosità ci spinge a migliorarci ogni giorno."
        Me.lblEveryDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(238, 201)
        Me.Controls.Add(Me.lblEveryDay)
        Me.Controls.Add(Me.lblCompanyNameValue)
        Me.Controls.Add(Me.lblCopyrightValue)
        Me.Controls.Add(Me.lblVersionValue)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picBoxBanner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(254, 240)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(254, 240)
        Me.Name = "About"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        CType(Me.picBoxBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picBoxBanner As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVersionValue As System.Windows.Forms.Label
    Friend WithEvents lblCopyrightValue As System.Windows.Forms.Label
    Friend WithEvents lblCompanyNameValue As System.Windows.Forms.Label
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblEveryDay As System.Windows.Forms.Label
End Class
