<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Lizenz
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Lizenz))
        Me.appkey = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.activkey = New System.Windows.Forms.TextBox()
        Me.OKBtn = New Bunifu.Framework.UI.BunifuFlatButton()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'appkey
        '
        Me.appkey.BackColor = System.Drawing.Color.White
        Me.appkey.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.appkey.Location = New System.Drawing.Point(152, 19)
        Me.appkey.Margin = New System.Windows.Forms.Padding(10)
        Me.appkey.Name = "appkey"
        Me.appkey.ReadOnly = True
        Me.appkey.Size = New System.Drawing.Size(291, 29)
        Me.appkey.TabIndex = 0
        Me.appkey.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(19, 25)
        Me.Label1.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Application-Key:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(19, 74)
        Me.Label2.Margin = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Activation-Key:"
        '
        'activkey
        '
        Me.activkey.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.activkey.Location = New System.Drawing.Point(152, 68)
        Me.activkey.Margin = New System.Windows.Forms.Padding(10)
        Me.activkey.Name = "activkey"
        Me.activkey.Size = New System.Drawing.Size(291, 29)
        Me.activkey.TabIndex = 1
        '
        'OKBtn
        '
        Me.OKBtn.Activecolor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.OKBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.OKBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.OKBtn.BorderRadius = 0
        Me.OKBtn.ButtonText = "Vollversion freischalten"
        Me.OKBtn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OKBtn.DisabledColor = System.Drawing.Color.Gray
        Me.OKBtn.Iconcolor = System.Drawing.Color.Transparent
        Me.OKBtn.Iconimage = CType(resources.GetObject("OKBtn.Iconimage"), System.Drawing.Image)
        Me.OKBtn.Iconimage_right = Nothing
        Me.OKBtn.Iconimage_right_Selected = Nothing
        Me.OKBtn.Iconimage_Selected = Nothing
        Me.OKBtn.IconMarginLeft = 0
        Me.OKBtn.IconMarginRight = 0
        Me.OKBtn.IconRightVisible = True
        Me.OKBtn.IconRightZoom = 0R
        Me.OKBtn.IconVisible = True
        Me.OKBtn.IconZoom = 90.0R
        Me.OKBtn.IsTab = False
        Me.OKBtn.Location = New System.Drawing.Point(202, 173)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Normalcolor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.OKBtn.OnHovercolor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.OKBtn.OnHoverTextColor = System.Drawing.Color.White
        Me.OKBtn.selected = False
        Me.OKBtn.Size = New System.Drawing.Size(241, 48)
        Me.OKBtn.TabIndex = 3
        Me.OKBtn.Text = "Vollversion freischalten"
        Me.OKBtn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OKBtn.Textcolor = System.Drawing.Color.White
        Me.OKBtn.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'CancelBtn
        '
        Me.CancelBtn.BackColor = System.Drawing.Color.Silver
        Me.CancelBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CancelBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelBtn.Location = New System.Drawing.Point(23, 173)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(173, 48)
        Me.CancelBtn.TabIndex = 4
        Me.CancelBtn.Text = "Abbrechen"
        Me.CancelBtn.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(23, 119)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(420, 48)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Vollversion kaufen für 10,00 € per PayPal"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Form_Lizenz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(462, 240)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.OKBtn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.activkey)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.appkey)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Lizenz"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GALRAVIO-Cardesigner"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents appkey As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents activkey As System.Windows.Forms.TextBox
    Friend WithEvents OKBtn As Bunifu.Framework.UI.BunifuFlatButton
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
