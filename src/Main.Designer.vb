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
        Me.btn_a4limo = New System.Windows.Forms.Button()
        Me.btn_a4avant = New System.Windows.Forms.Button()
        Me.btn_a4cabrio = New System.Windows.Forms.Button()
        Me.btn_a4allroad = New System.Windows.Forms.Button()
        Me.btn_a5 = New System.Windows.Forms.Button()
        Me.btn_a6limo = New System.Windows.Forms.Button()
        Me.btn_a6avant = New System.Windows.Forms.Button()
        Me.btn_a6allroad = New System.Windows.Forms.Button()
        Me.btn_q5 = New System.Windows.Forms.Button()
        Me.btn_lizenz = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_a4limo
        '
        Me.btn_a4limo.BackColor = System.Drawing.Color.LightGray
        Me.btn_a4limo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_a4limo.Location = New System.Drawing.Point(24, 24)
        Me.btn_a4limo.Name = "btn_a4limo"
        Me.btn_a4limo.Size = New System.Drawing.Size(260, 28)
        Me.btn_a4limo.TabIndex = 0
        Me.btn_a4limo.Text = "Audi A4 (8K) Limousine"
        Me.btn_a4limo.UseVisualStyleBackColor = False
        '
        'btn_a4avant
        '
        Me.btn_a4avant.BackColor = System.Drawing.Color.LightGray
        Me.btn_a4avant.Enabled = False
        Me.btn_a4avant.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_a4avant.Location = New System.Drawing.Point(24, 58)
        Me.btn_a4avant.Name = "btn_a4avant"
        Me.btn_a4avant.Size = New System.Drawing.Size(260, 28)
        Me.btn_a4avant.TabIndex = 1
        Me.btn_a4avant.Text = "Audi A4 (8K) Avant"
        Me.btn_a4avant.UseVisualStyleBackColor = False
        '
        'btn_a4cabrio
        '
        Me.btn_a4cabrio.BackColor = System.Drawing.Color.LightGray
        Me.btn_a4cabrio.Enabled = False
        Me.btn_a4cabrio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_a4cabrio.Location = New System.Drawing.Point(24, 92)
        Me.btn_a4cabrio.Name = "btn_a4cabrio"
        Me.btn_a4cabrio.Size = New System.Drawing.Size(260, 28)
        Me.btn_a4cabrio.TabIndex = 2
        Me.btn_a4cabrio.Text = "Audi A4 (8K) Cabrio"
        Me.btn_a4cabrio.UseVisualStyleBackColor = False
        '
        'btn_a4allroad
        '
        Me.btn_a4allroad.BackColor = System.Drawing.Color.LightGray
        Me.btn_a4allroad.Enabled = False
        Me.btn_a4allroad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_a4allroad.Location = New System.Drawing.Point(24, 126)
        Me.btn_a4allroad.Name = "btn_a4allroad"
        Me.btn_a4allroad.Size = New System.Drawing.Size(260, 28)
        Me.btn_a4allroad.TabIndex = 3
        Me.btn_a4allroad.Text = "Audi A4 (8K) Allroad"
        Me.btn_a4allroad.UseVisualStyleBackColor = False
        '
        'btn_a5
        '
        Me.btn_a5.BackColor = System.Drawing.Color.LightGray
        Me.btn_a5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_a5.Location = New System.Drawing.Point(24, 160)
        Me.btn_a5.Name = "btn_a5"
        Me.btn_a5.Size = New System.Drawing.Size(260, 28)
        Me.btn_a5.TabIndex = 4
        Me.btn_a5.Text = "Audi A5 (8F) Coupé"
        Me.btn_a5.UseVisualStyleBackColor = False
        '
        'btn_a6limo
        '
        Me.btn_a6limo.BackColor = System.Drawing.Color.LightGray
        Me.btn_a6limo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_a6limo.Location = New System.Drawing.Point(24, 194)
        Me.btn_a6limo.Name = "btn_a6limo"
        Me.btn_a6limo.Size = New System.Drawing.Size(260, 28)
        Me.btn_a6limo.TabIndex = 5
        Me.btn_a6limo.Text = "Audi A6 (4G) Limousine"
        Me.btn_a6limo.UseVisualStyleBackColor = False
        '
        'btn_a6avant
        '
        Me.btn_a6avant.BackColor = System.Drawing.Color.LightGray
        Me.btn_a6avant.Enabled = False
        Me.btn_a6avant.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_a6avant.Location = New System.Drawing.Point(24, 228)
        Me.btn_a6avant.Name = "btn_a6avant"
        Me.btn_a6avant.Size = New System.Drawing.Size(260, 28)
        Me.btn_a6avant.TabIndex = 6
        Me.btn_a6avant.Text = "Audi A6 (4G) Avant"
        Me.btn_a6avant.UseVisualStyleBackColor = False
        '
        'btn_a6allroad
        '
        Me.btn_a6allroad.BackColor = System.Drawing.Color.LightGray
        Me.btn_a6allroad.Enabled = False
        Me.btn_a6allroad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_a6allroad.Location = New System.Drawing.Point(24, 262)
        Me.btn_a6allroad.Name = "btn_a6allroad"
        Me.btn_a6allroad.Size = New System.Drawing.Size(260, 28)
        Me.btn_a6allroad.TabIndex = 7
        Me.btn_a6allroad.Text = "Audi A6 (4G) Allroad"
        Me.btn_a6allroad.UseVisualStyleBackColor = False
        '
        'btn_q5
        '
        Me.btn_q5.BackColor = System.Drawing.Color.LightGray
        Me.btn_q5.Enabled = False
        Me.btn_q5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_q5.Location = New System.Drawing.Point(24, 296)
        Me.btn_q5.Name = "btn_q5"
        Me.btn_q5.Size = New System.Drawing.Size(260, 28)
        Me.btn_q5.TabIndex = 8
        Me.btn_q5.Text = "Audi Q5 (8R) SUV"
        Me.btn_q5.UseVisualStyleBackColor = False
        '
        'btn_lizenz
        '
        Me.btn_lizenz.BackColor = System.Drawing.Color.SeaGreen
        Me.btn_lizenz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_lizenz.ForeColor = System.Drawing.Color.White
        Me.btn_lizenz.Location = New System.Drawing.Point(24, 340)
        Me.btn_lizenz.Name = "btn_lizenz"
        Me.btn_lizenz.Size = New System.Drawing.Size(260, 28)
        Me.btn_lizenz.TabIndex = 9
        Me.btn_lizenz.Text = "Vollversion freischalten"
        Me.btn_lizenz.UseVisualStyleBackColor = False
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(308, 378)
        Me.Controls.Add(Me.btn_a4limo)
        Me.Controls.Add(Me.btn_a4avant)
        Me.Controls.Add(Me.btn_a4cabrio)
        Me.Controls.Add(Me.btn_a4allroad)
        Me.Controls.Add(Me.btn_a5)
        Me.Controls.Add(Me.btn_a6limo)
        Me.Controls.Add(Me.btn_a6avant)
        Me.Controls.Add(Me.btn_a6allroad)
        Me.Controls.Add(Me.btn_q5)
        Me.Controls.Add(Me.btn_lizenz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GALRAVIO-Cardesigner"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_a4limo As System.Windows.Forms.Button
    Friend WithEvents btn_a4avant As System.Windows.Forms.Button
    Friend WithEvents btn_a4cabrio As System.Windows.Forms.Button
    Friend WithEvents btn_a4allroad As System.Windows.Forms.Button
    Friend WithEvents btn_a5 As System.Windows.Forms.Button
    Friend WithEvents btn_a6limo As System.Windows.Forms.Button
    Friend WithEvents btn_a6avant As System.Windows.Forms.Button
    Friend WithEvents btn_a6allroad As System.Windows.Forms.Button
    Friend WithEvents btn_q5 As System.Windows.Forms.Button
    Friend WithEvents btn_lizenz As System.Windows.Forms.Button
End Class
