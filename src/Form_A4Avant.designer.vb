<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_A4Avant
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_A4Avant))
        Me.BtnUp = New System.Windows.Forms.Button()
        Me.BtnDown = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Btnhell = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Btn18 = New System.Windows.Forms.Button()
        Me.Btn19 = New System.Windows.Forms.Button()
        Me.Btn20 = New System.Windows.Forms.Button()
        Me.Btn21 = New System.Windows.Forms.Button()
        Me.CarHell = New System.Windows.Forms.Button()
        Me.CarDunkel = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.copyright = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnExport = New Bunifu.Framework.UI.BunifuImageButton()
        Me.BtnOpen = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnRunter = New System.Windows.Forms.Button()
        Me.BtnHoch = New System.Windows.Forms.Button()
        Me.PCar = New BraroRex.TransparentPictureBox()
        Me.PFelge2 = New BraroRex.TransparentPictureBox()
        Me.PFelge1 = New BraroRex.TransparentPictureBox()
        Me.PReifen2 = New BraroRex.TransparentPictureBox()
        Me.PReifen1 = New BraroRex.TransparentPictureBox()
        Me.PCarSchatten = New BraroRex.TransparentPictureBox()
        Me.PResult = New BraroRex.TransparentPictureBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.BtnExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PCar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PFelge2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PFelge1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PReifen2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PReifen1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PCarSchatten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnUp
        '
        Me.BtnUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnUp.Location = New System.Drawing.Point(425, 25)
        Me.BtnUp.Name = "BtnUp"
        Me.BtnUp.Size = New System.Drawing.Size(75, 48)
        Me.BtnUp.TabIndex = 6
        Me.BtnUp.Text = "⇧"
        Me.BtnUp.UseVisualStyleBackColor = True
        '
        'BtnDown
        '
        Me.BtnDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDown.Location = New System.Drawing.Point(425, 148)
        Me.BtnDown.Name = "BtnDown"
        Me.BtnDown.Size = New System.Drawing.Size(75, 48)
        Me.BtnDown.TabIndex = 7
        Me.BtnDown.Text = "⇩"
        Me.BtnDown.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(58, 202)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 29)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "18 Zoll"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(139, 202)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 29)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "19 Zoll"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(220, 202)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 29)
        Me.Button3.TabIndex = 14
        Me.Button3.Text = "20 Zoll"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(24, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(395, 171)
        Me.Panel1.TabIndex = 17
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(301, 202)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 29)
        Me.Button6.TabIndex = 19
        Me.Button6.Text = "21 Zoll"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Btnhell
        '
        Me.Btnhell.Location = New System.Drawing.Point(382, 208)
        Me.Btnhell.Name = "Btnhell"
        Me.Btnhell.Size = New System.Drawing.Size(75, 23)
        Me.Btnhell.TabIndex = 20
        Me.Btnhell.Text = "Button7"
        Me.Btnhell.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(424, 207)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 21
        Me.Button8.Text = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Btn18
        '
        Me.Btn18.BackColor = System.Drawing.Color.LightGray
        Me.Btn18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn18.Location = New System.Drawing.Point(24, 197)
        Me.Btn18.Name = "Btn18"
        Me.Btn18.Size = New System.Drawing.Size(75, 24)
        Me.Btn18.TabIndex = 0
        Me.Btn18.Text = "18"""
        Me.ToolTip1.SetToolTip(Me.Btn18, "Felgen auf 18"" ändern")
        Me.Btn18.UseVisualStyleBackColor = False
        '
        'Btn19
        '
        Me.Btn19.BackColor = System.Drawing.Color.LightGray
        Me.Btn19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn19.Location = New System.Drawing.Point(105, 197)
        Me.Btn19.Name = "Btn19"
        Me.Btn19.Size = New System.Drawing.Size(75, 24)
        Me.Btn19.TabIndex = 1
        Me.Btn19.Text = "19"""
        Me.ToolTip1.SetToolTip(Me.Btn19, "Felgen auf 19"" ändern")
        Me.Btn19.UseVisualStyleBackColor = False
        '
        'Btn20
        '
        Me.Btn20.BackColor = System.Drawing.Color.LightGray
        Me.Btn20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn20.Location = New System.Drawing.Point(186, 197)
        Me.Btn20.Name = "Btn20"
        Me.Btn20.Size = New System.Drawing.Size(75, 24)
        Me.Btn20.TabIndex = 2
        Me.Btn20.Text = "20"""
        Me.ToolTip1.SetToolTip(Me.Btn20, "Felgen auf 20"" ändern")
        Me.Btn20.UseVisualStyleBackColor = False
        '
        'Btn21
        '
        Me.Btn21.BackColor = System.Drawing.Color.LightGray
        Me.Btn21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn21.Location = New System.Drawing.Point(267, 197)
        Me.Btn21.Name = "Btn21"
        Me.Btn21.Size = New System.Drawing.Size(75, 24)
        Me.Btn21.TabIndex = 3
        Me.Btn21.Text = "21"""
        Me.ToolTip1.SetToolTip(Me.Btn21, "Felgen auf 21"" ändern")
        Me.Btn21.UseVisualStyleBackColor = False
        '
        'CarHell
        '
        Me.CarHell.BackColor = System.Drawing.Color.Silver
        Me.CarHell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CarHell.Location = New System.Drawing.Point(348, 197)
        Me.CarHell.Name = "CarHell"
        Me.CarHell.Size = New System.Drawing.Size(32, 24)
        Me.CarHell.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.CarHell, "Fahrzeugfarbe hell")
        Me.CarHell.UseVisualStyleBackColor = False
        '
        'CarDunkel
        '
        Me.CarDunkel.BackColor = System.Drawing.Color.DimGray
        Me.CarDunkel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CarDunkel.Location = New System.Drawing.Point(386, 197)
        Me.CarDunkel.Name = "CarDunkel"
        Me.CarDunkel.Size = New System.Drawing.Size(32, 24)
        Me.CarDunkel.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CarDunkel, "Fahrzeugfarbe dunkel")
        Me.CarDunkel.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 252)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(529, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 17
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(524, 16)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'copyright
        '
        Me.copyright.ForeColor = System.Drawing.Color.White
        Me.copyright.Location = New System.Drawing.Point(21, 234)
        Me.copyright.Name = "copyright"
        Me.copyright.Size = New System.Drawing.Size(488, 18)
        Me.copyright.TabIndex = 18
        Me.copyright.Text = "© 2023 WelreRia.com"
        Me.copyright.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(24, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(394, 195)
        Me.Panel2.TabIndex = 72
        '
        'BtnExport
        '
        Me.BtnExport.BackColor = System.Drawing.Color.SeaGreen
        Me.BtnExport.Image = CType(resources.GetObject("BtnExport.Image"), System.Drawing.Image)
        Me.BtnExport.ImageActive = Nothing
        Me.BtnExport.Location = New System.Drawing.Point(434, 168)
        Me.BtnExport.Name = "BtnExport"
        Me.BtnExport.Size = New System.Drawing.Size(75, 53)
        Me.BtnExport.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.BtnExport.TabIndex = 75
        Me.BtnExport.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnExport, "Export komplett mit Skript auf SD-Karte")
        Me.BtnExport.Zoom = 0
        '
        'BtnOpen
        '
        Me.BtnOpen.BackColor = System.Drawing.Color.LightGray
        Me.BtnOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOpen.Image = CType(resources.GetObject("BtnOpen.Image"), System.Drawing.Image)
        Me.BtnOpen.Location = New System.Drawing.Point(434, 67)
        Me.BtnOpen.Name = "BtnOpen"
        Me.BtnOpen.Size = New System.Drawing.Size(75, 24)
        Me.BtnOpen.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.BtnOpen, "Felgen importieren")
        Me.BtnOpen.UseVisualStyleBackColor = False
        '
        'BtnSave
        '
        Me.BtnSave.BackColor = System.Drawing.Color.LightGray
        Me.BtnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSave.Image = CType(resources.GetObject("BtnSave.Image"), System.Drawing.Image)
        Me.BtnSave.Location = New System.Drawing.Point(434, 97)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 24)
        Me.BtnSave.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.BtnSave, "Fahrzeug speichern als Bild")
        Me.BtnSave.UseVisualStyleBackColor = False
        '
        'BtnRunter
        '
        Me.BtnRunter.BackColor = System.Drawing.Color.LightGray
        Me.BtnRunter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnRunter.Image = CType(resources.GetObject("BtnRunter.Image"), System.Drawing.Image)
        Me.BtnRunter.Location = New System.Drawing.Point(434, 127)
        Me.BtnRunter.Name = "BtnRunter"
        Me.BtnRunter.Size = New System.Drawing.Size(75, 35)
        Me.BtnRunter.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.BtnRunter, "Fahrzeug tieferlegen")
        Me.BtnRunter.UseVisualStyleBackColor = False
        '
        'BtnHoch
        '
        Me.BtnHoch.BackColor = System.Drawing.Color.LightGray
        Me.BtnHoch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnHoch.Image = CType(resources.GetObject("BtnHoch.Image"), System.Drawing.Image)
        Me.BtnHoch.Location = New System.Drawing.Point(434, 26)
        Me.BtnHoch.Name = "BtnHoch"
        Me.BtnHoch.Size = New System.Drawing.Size(75, 35)
        Me.BtnHoch.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtnHoch, "Fahrzeug höherlegen")
        Me.BtnHoch.UseVisualStyleBackColor = False
        '
        'PCar
        '
        Me.PCar.Image = My.Resources.Resources._68157hell
        Me.PCar.Location = New System.Drawing.Point(33, 33)
        Me.PCar.Name = "PCar"
        Me.PCar.Size = New System.Drawing.Size(377, 198)
        Me.PCar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PCar.TabIndex = 0
        Me.PCar.TabStop = False
        '
        'PFelge2
        '
        Me.PFelge2.Image = My.Resources.Resources.felgen_02
        Me.PFelge2.Location = New System.Drawing.Point(311, 137)
        Me.PFelge2.Name = "PFelge2"
        Me.PFelge2.Size = New System.Drawing.Size(43, 40)
        Me.PFelge2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PFelge2.TabIndex = 7
        Me.PFelge2.TabStop = False
        '
        'PFelge1
        '
        Me.PFelge1.Image = My.Resources.Resources.felgen_02
        Me.PFelge1.Location = New System.Drawing.Point(76, 136)
        Me.PFelge1.Name = "PFelge1"
        Me.PFelge1.Size = New System.Drawing.Size(43, 40)
        Me.PFelge1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PFelge1.TabIndex = 6
        Me.PFelge1.TabStop = False
        '
        'PReifen2
        '
        Me.PReifen2.Image = My.Resources.Resources.reifen_ha1
        Me.PReifen2.Location = New System.Drawing.Point(304, 131)
        Me.PReifen2.Name = "PReifen2"
        Me.PReifen2.Size = New System.Drawing.Size(57, 53)
        Me.PReifen2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PReifen2.TabIndex = 5
        Me.PReifen2.TabStop = False
        '
        'PReifen1
        '
        Me.PReifen1.Image = My.Resources.Resources.reifen_va1
        Me.PReifen1.Location = New System.Drawing.Point(69, 130)
        Me.PReifen1.Name = "PReifen1"
        Me.PReifen1.Size = New System.Drawing.Size(57, 53)
        Me.PReifen1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PReifen1.TabIndex = 4
        Me.PReifen1.TabStop = False
        '
        'PCarSchatten
        '
        Me.PCarSchatten.Image = My.Resources.Resources._68157schatten
        Me.PCarSchatten.Location = New System.Drawing.Point(33, 33)
        Me.PCarSchatten.Name = "PCarSchatten"
        Me.PCarSchatten.Size = New System.Drawing.Size(377, 198)
        Me.PCarSchatten.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PCarSchatten.TabIndex = 76
        Me.PCarSchatten.TabStop = False
        '
        'PResult
        '
        Me.PResult.Location = New System.Drawing.Point(0, 0)
        Me.PResult.Name = "PResult"
        Me.PResult.Size = New System.Drawing.Size(377, 198)
        Me.PResult.TabIndex = 14
        Me.PResult.TabStop = False
        Me.PResult.Visible = False
        '
        'Button5
        '
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(425, 84)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 18
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(425, 113)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 15
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Form_A4Avant
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(529, 274)
        Me.Controls.Add(Me.BtnExport)
        Me.Controls.Add(Me.copyright)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.CarDunkel)
        Me.Controls.Add(Me.CarHell)
        Me.Controls.Add(Me.BtnOpen)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.Btn21)
        Me.Controls.Add(Me.Btn20)
        Me.Controls.Add(Me.Btn19)
        Me.Controls.Add(Me.Btn18)
        Me.Controls.Add(Me.BtnRunter)
        Me.Controls.Add(Me.BtnHoch)
        Me.Controls.Add(Me.PCar)
        Me.Controls.Add(Me.PFelge2)
        Me.Controls.Add(Me.PFelge1)
        Me.Controls.Add(Me.PReifen2)
        Me.Controls.Add(Me.PReifen1)
        Me.Controls.Add(Me.PCarSchatten)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PResult)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_A4Avant"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GALRAVIO-Cardesigner"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.BtnExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PCar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PFelge2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PFelge1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PReifen2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PReifen1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PCarSchatten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnUp As System.Windows.Forms.Button
    Friend WithEvents BtnDown As System.Windows.Forms.Button
    Friend WithEvents PWheel1 As BraroRex.TransparentPictureBox
    Friend WithEvents PWheel2 As BraroRex.TransparentPictureBox
    Friend WithEvents PRim1 As BraroRex.TransparentPictureBox
    Friend WithEvents PRim2 As BraroRex.TransparentPictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Btnhell As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents PCar As BraroRex.TransparentPictureBox
    Friend WithEvents BtnHoch As System.Windows.Forms.Button
    Friend WithEvents BtnRunter As System.Windows.Forms.Button
    Friend WithEvents PReifen1 As BraroRex.TransparentPictureBox
    Friend WithEvents PReifen2 As BraroRex.TransparentPictureBox
    Friend WithEvents PFelge1 As BraroRex.TransparentPictureBox
    Friend WithEvents PFelge2 As BraroRex.TransparentPictureBox
    Friend WithEvents Btn18 As System.Windows.Forms.Button
    Friend WithEvents Btn19 As System.Windows.Forms.Button
    Friend WithEvents Btn20 As System.Windows.Forms.Button
    Friend WithEvents Btn21 As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnOpen As System.Windows.Forms.Button
    Friend WithEvents PResult As BraroRex.TransparentPictureBox
    Friend WithEvents CarHell As System.Windows.Forms.Button
    Friend WithEvents CarDunkel As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents copyright As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnExport As Bunifu.Framework.UI.BunifuImageButton
    Friend WithEvents PCarSchatten As BraroRex.TransparentPictureBox
End Class
