<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAtualizacao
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
        Me.ButtonDescarrgar = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.LabelTexto = New System.Windows.Forms.Label()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.LinkLabelURL = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Labelversao = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonDescarrgar
        '
        Me.ButtonDescarrgar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonDescarrgar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonDescarrgar.Location = New System.Drawing.Point(230, 291)
        Me.ButtonDescarrgar.Name = "ButtonDescarrgar"
        Me.ButtonDescarrgar.Size = New System.Drawing.Size(106, 30)
        Me.ButtonDescarrgar.TabIndex = 1
        Me.ButtonDescarrgar.Text = "Descarregar"
        Me.ButtonDescarrgar.UseVisualStyleBackColor = True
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
        Me.LabelTexto.Location = New System.Drawing.Point(20, 156)
        Me.LabelTexto.Name = "LabelTexto"
        Me.LabelTexto.Size = New System.Drawing.Size(417, 28)
        Me.LabelTexto.TabIndex = 3
        Me.LabelTexto.Text = "Existe uma nova versão disponível"
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.Image = My.Resources.Resources.large_logo
        Me.PictureBoxLogo.Location = New System.Drawing.Point(12, 12)
        Me.PictureBoxLogo.Name = "PictureBoxLogo"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(436, 114)
        Me.PictureBoxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxLogo.TabIndex = 4
        Me.PictureBoxLogo.TabStop = False
        '
        'LinkLabelURL
        '
        Me.LinkLabelURL.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabelURL.Location = New System.Drawing.Point(106, 222)
        Me.LinkLabelURL.Name = "LinkLabelURL"
        Me.LinkLabelURL.Size = New System.Drawing.Size(331, 53)
        Me.LinkLabelURL.TabIndex = 5
        Me.LinkLabelURL.TabStop = True
        Me.LinkLabelURL.Text = "url"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 194)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 28)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Versão:"
        '
        'Labelversao
        '
        Me.Labelversao.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelversao.Location = New System.Drawing.Point(106, 194)
        Me.Labelversao.Name = "Labelversao"
        Me.Labelversao.Size = New System.Drawing.Size(60, 28)
        Me.Labelversao.TabIndex = 7
        Me.Labelversao.Text = "1.1.1.1"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 222)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 28)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Download:"
        '
        'FormAtualizacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(460, 333)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Labelversao)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LinkLabelURL)
        Me.Controls.Add(Me.PictureBoxLogo)
        Me.Controls.Add(Me.LabelTexto)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.ButtonDescarrgar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormAtualizacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Demonstração"
        Me.TopMost = True
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ButtonDescarrgar As Button
    Friend WithEvents ButtonCancelar As Button
    Friend WithEvents LabelTexto As Label
    Friend WithEvents PictureBoxLogo As PictureBox
    Friend WithEvents LinkLabelURL As LinkLabel
    Friend WithEvents Label1 As Label
    Friend WithEvents Labelversao As Label
    Friend WithEvents Label2 As Label
End Class
