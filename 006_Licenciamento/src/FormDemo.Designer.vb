<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDemo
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
        Me.ButtonLicenca = New System.Windows.Forms.Button()
        Me.ButtonDemonstracao = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.LabelTexto = New System.Windows.Forms.Label()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonLicenca
        '
        Me.ButtonLicenca.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonLicenca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonLicenca.Location = New System.Drawing.Point(24, 291)
        Me.ButtonLicenca.Name = "ButtonLicenca"
        Me.ButtonLicenca.Size = New System.Drawing.Size(113, 30)
        Me.ButtonLicenca.TabIndex = 0
        Me.ButtonLicenca.Text = "Licença"
        Me.ButtonLicenca.UseVisualStyleBackColor = True
        '
        'ButtonDemonstracao
        '
        Me.ButtonDemonstracao.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonDemonstracao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonDemonstracao.Location = New System.Drawing.Point(162, 291)
        Me.ButtonDemonstracao.Name = "ButtonDemonstracao"
        Me.ButtonDemonstracao.Size = New System.Drawing.Size(150, 30)
        Me.ButtonDemonstracao.TabIndex = 1
        Me.ButtonDemonstracao.Text = "Versão de Demonstração"
        Me.ButtonDemonstracao.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancelar.Location = New System.Drawing.Point(342, 291)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(106, 30)
        Me.ButtonCancelar.TabIndex = 2
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'LabelTexto
        '
        Me.LabelTexto.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTexto.Location = New System.Drawing.Point(20, 154)
        Me.LabelTexto.Name = "LabelTexto"
        Me.LabelTexto.Size = New System.Drawing.Size(417, 113)
        Me.LabelTexto.TabIndex = 3
        Me.LabelTexto.Text = "Label1"
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.Image = My.Resources.Resources.large_logo
        Me.PictureBoxLogo.Location = New System.Drawing.Point(12, 12)
        Me.PictureBoxLogo.Name = "PictureBox1"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(436, 114)
        Me.PictureBoxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxLogo.TabIndex = 4
        Me.PictureBoxLogo.TabStop = False
        '
        'FormDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(460, 333)
        Me.Controls.Add(Me.PictureBoxLogo)
        Me.Controls.Add(Me.LabelTexto)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonDemonstracao)
        Me.Controls.Add(Me.ButtonLicenca)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormDemo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Demonstração"
        Me.TopMost = True
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ButtonLicenca As Button
    Friend WithEvents ButtonDemonstracao As Button
    Friend WithEvents ButtonCancelar As Button
    Friend WithEvents LabelTexto As Label
    Friend WithEvents PictureBoxLogo As PictureBox
End Class
