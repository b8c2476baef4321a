<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLicenca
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
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.LinkLabel = New System.Windows.Forms.LinkLabel()
        Me.LabelProduto = New System.Windows.Forms.Label()
        Me.LinkLabelEmail = New System.Windows.Forms.LinkLabel()
        Me.LabelVersao = New System.Windows.Forms.Label()
        Me.LabelChave2 = New System.Windows.Forms.Label()
        Me.LabelNIF = New System.Windows.Forms.Label()
        Me.LabelEmail = New System.Windows.Forms.Label()
        Me.LabelAdquiridoEm = New System.Windows.Forms.Label()
        Me.LabelValidoAte = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextEditProduto = New System.Windows.Forms.TextBox()
        Me.TextEditVersao = New System.Windows.Forms.TextBox()
        Me.TextEditCliente = New System.Windows.Forms.TextBox()
        Me.TextEditNif = New System.Windows.Forms.TextBox()
        Me.TextEditEmail = New System.Windows.Forms.TextBox()
        Me.TextEditAdquiridoEm = New System.Windows.Forms.TextBox()
        Me.TextEditLicencaValidaAte = New System.Windows.Forms.TextBox()
        Me.TextEditChave = New System.Windows.Forms.TextBox()
        Me.ButtonFechar = New System.Windows.Forms.Button()
        Me.ButtonAtivar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextEditEstado = New System.Windows.Forms.TextBox()
        Me.TextEditInstalacoesEfectuadas = New System.Windows.Forms.TextBox()
        Me.TextEditInstalacoesAutorizadas = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextEditPostos = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextEditNome = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox
        '
        Me.PictureBox.Image = My.Resources.Resources.large_logo
        Me.PictureBox.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(185, 80)
        Me.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox.TabIndex = 0
        Me.PictureBox.TabStop = False
        '
        'LinkLabel
        '
        Me.LinkLabel.LinkColor = System.Drawing.Color.Gray
        Me.LinkLabel.Location = New System.Drawing.Point(260, 55)
        Me.LinkLabel.Name = "LinkLabel"
        Me.LinkLabel.Size = New System.Drawing.Size(140, 23)
        Me.LinkLabel.TabIndex = 2
        Me.LinkLabel.TabStop = True
        Me.LinkLabel.Text = "http://www.fornecedor.example"
        Me.LinkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelProduto
        '
        Me.LabelProduto.AutoSize = True
        Me.LabelProduto.Location = New System.Drawing.Point(23, 116)
        Me.LabelProduto.Name = "LabelProduto"
        Me.LabelProduto.Size = New System.Drawing.Size(44, 13)
        Me.LabelProduto.TabIndex = 3
        Me.LabelProduto.Text = "Produto"
        '
        'LinkLabelEmail
        '
        Me.LinkLabelEmail.LinkColor = System.Drawing.Color.Gray
        Me.LinkLabelEmail.Location = New System.Drawing.Point(272, 32)
        Me.LinkLabelEmail.Name = "LinkLabelEmail"
        Me.LinkLabelEmail.Size = New System.Drawing.Size(128, 23)
        Me.LinkLabelEmail.TabIndex = 4
        Me.LinkLabelEmail.TabStop = True
        Me.LinkLabelEmail.Text = "comercial@fornecedor.example"
        Me.LinkLabelEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelVersao
        '
        Me.LabelVersao.AutoSize = True
        Me.LabelVersao.Location = New System.Drawing.Point(23, 144)
        Me.LabelVersao.Name = "LabelVersao"
        Me.LabelVersao.Size = New System.Drawing.Size(40, 13)
        Me.LabelVersao.TabIndex = 5
        Me.LabelVersao.Text = "Versão"
        '
        'LabelChave2
        '
        Me.LabelChave2.AutoSize = True
        Me.LabelChave2.Location = New System.Drawing.Point(23, 374)
        Me.LabelChave2.Name = "LabelChave2"
        Me.LabelChave2.Size = New System.Drawing.Size(95, 13)
        Me.LabelChave2.TabIndex = 6
        Me.LabelChave2.Text = "Chave Secundária"
        '
        'LabelNIF
        '
        Me.LabelNIF.AutoSize = True
        Me.LabelNIF.Location = New System.Drawing.Point(24, 196)
        Me.LabelNIF.Name = "LabelNIF"
        Me.LabelNIF.Size = New System.Drawing.Size(24, 13)
        Me.LabelNIF.TabIndex = 7
        Me.LabelNIF.Text = "NIF"
        '
        'LabelEmail
        '
        Me.LabelEmail.AutoSize = True
        Me.LabelEmail.Location = New System.Drawing.Point(24, 222)
        Me.LabelEmail.Name = "LabelEmail"
        Me.LabelEmail.Size = New System.Drawing.Size(32, 13)
        Me.LabelEmail.TabIndex = 8
        Me.LabelEmail.Text = "Email"
        '
        'LabelAdquiridoEm
        '
        Me.LabelAdquiridoEm.AutoSize = True
        Me.LabelAdquiridoEm.Location = New System.Drawing.Point(24, 248)
        Me.LabelAdquiridoEm.Name = "LabelAdquiridoEm"
        Me.LabelAdquiridoEm.Size = New System.Drawing.Size(68, 13)
        Me.LabelAdquiridoEm.TabIndex = 9
        Me.LabelAdquiridoEm.Text = "Adquirido em"
        '
        'LabelValidoAte
        '
        Me.LabelValidoAte.AutoSize = True
        Me.LabelValidoAte.Location = New System.Drawing.Point(24, 274)
        Me.LabelValidoAte.Name = "LabelValidoAte"
        Me.LabelValidoAte.Size = New System.Drawing.Size(94, 13)
        Me.LabelValidoAte.TabIndex = 10
        Me.LabelValidoAte.Text = "Licença válida até"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 400)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Chave"
        '
        'TextEditProduto
        '
        Me.TextEditProduto.Location = New System.Drawing.Point(145, 109)
        Me.TextEditProduto.Name = "TextEditProduto"
        Me.TextEditProduto.ReadOnly = True
        Me.TextEditProduto.Size = New System.Drawing.Size(255, 20)
        Me.TextEditProduto.TabIndex = 12
        '
        'TextEditVersao
        '
        Me.TextEditVersao.Location = New System.Drawing.Point(145, 137)
        Me.TextEditVersao.Name = "TextEditVersao"
        Me.TextEditVersao.ReadOnly = True
        Me.TextEditVersao.Size = New System.Drawing.Size(255, 20)
        Me.TextEditVersao.TabIndex = 13
        '
        'TextEditCliente
        '
        Me.TextEditCliente.Location = New System.Drawing.Point(145, 371)
        Me.TextEditCliente.Name = "TextEditCliente"
        Me.TextEditCliente.ReadOnly = True
        Me.TextEditCliente.Size = New System.Drawing.Size(255, 20)
        Me.TextEditCliente.TabIndex = 14
        '
        'TextEditNif
        '
        Me.TextEditNif.Location = New System.Drawing.Point(145, 189)
        Me.TextEditNif.Name = "TextEditNif"
        Me.TextEditNif.ReadOnly = True
        Me.TextEditNif.Size = New System.Drawing.Size(255, 20)
        Me.TextEditNif.TabIndex = 15
        '
        'TextEditEmail
        '
        Me.TextEditEmail.Location = New System.Drawing.Point(145, 215)
        Me.TextEditEmail.Name = "TextEditEmail"
        Me.TextEditEmail.ReadOnly = True
        Me.TextEditEmail.Size = New System.Drawing.Size(255, 20)
        Me.TextEditEmail.TabIndex = 16
        '
        'TextEditAdquiridoEm
        '
        Me.TextEditAdquiridoEm.Location = New System.Drawing.Point(145, 241)
        Me.TextEditAdquiridoEm.Name = "TextEditAdquiridoEm"
        Me.TextEditAdquiridoEm.ReadOnly = True
        Me.TextEditAdquiridoEm.Size = New System.Drawing.Size(255, 20)
        Me.TextEditAdquiridoEm.TabIndex = 17
        '
        'TextEditLicencaValidaAte
        '
        Me.TextEditLicencaValidaAte.Location = New System.Drawing.Point(145, 267)
        Me.TextEditLicencaValidaAte.Name = "TextEditLicencaValidaAte"
        Me.TextEditLicencaValidaAte.ReadOnly = True
        Me.TextEditLicencaValidaAte.Size = New System.Drawing.Size(255, 20)
        Me.TextEditLicencaValidaAte.TabIndex = 18
        '
        'TextEditChave
        '
        Me.TextEditChave.Location = New System.Drawing.Point(145, 397)
        Me.TextEditChave.Name = "TextEditChave"
        Me.TextEditChave.Size = New System.Drawing.Size(255, 20)
        Me.TextEditChave.TabIndex = 19
        '
        'ButtonFechar
        '
        Me.ButtonFechar.Location = New System.Drawing.Point(325, 494)
        Me.ButtonFechar.Name = "ButtonFechar"
        Me.ButtonFechar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonFechar.TabIndex = 20
        Me.ButtonFechar.Text = "Fechar"
        Me.ButtonFechar.UseVisualStyleBackColor = True
        '
        'ButtonAtivar
        '
        Me.ButtonAtivar.Location = New System.Drawing.Point(244, 494)
        Me.ButtonAtivar.Name = "ButtonAtivar"
        Me.ButtonAtivar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAtivar.TabIndex = 21
        Me.ButtonAtivar.Text = "Ativar"
        Me.ButtonAtivar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 430)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Estado"
        '
        'TextEditEstado
        '
        Me.TextEditEstado.Location = New System.Drawing.Point(145, 423)
        Me.TextEditEstado.Multiline = True
        Me.TextEditEstado.Name = "TextEditEstado"
        Me.TextEditEstado.ReadOnly = True
        Me.TextEditEstado.Size = New System.Drawing.Size(255, 65)
        Me.TextEditEstado.TabIndex = 23
        '
        'TextEditInstalacoesEfectuadas
        '
        Me.TextEditInstalacoesEfectuadas.Location = New System.Drawing.Point(145, 319)
        Me.TextEditInstalacoesEfectuadas.Name = "TextEditInstalacoesEfectuadas"
        Me.TextEditInstalacoesEfectuadas.ReadOnly = True
        Me.TextEditInstalacoesEfectuadas.Size = New System.Drawing.Size(255, 20)
        Me.TextEditInstalacoesEfectuadas.TabIndex = 28
        '
        'TextEditInstalacoesAutorizadas
        '
        Me.TextEditInstalacoesAutorizadas.Location = New System.Drawing.Point(145, 293)
        Me.TextEditInstalacoesAutorizadas.Name = "TextEditInstalacoesAutorizadas"
        Me.TextEditInstalacoesAutorizadas.ReadOnly = True
        Me.TextEditInstalacoesAutorizadas.Size = New System.Drawing.Size(255, 20)
        Me.TextEditInstalacoesAutorizadas.TabIndex = 27
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 326)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Instalações efectuadas"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 300)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Instalações autorizadas"
        '
        'TextEditPostos
        '
        Me.TextEditPostos.Location = New System.Drawing.Point(145, 345)
        Me.TextEditPostos.Name = "TextEditPostos"
        Me.TextEditPostos.ReadOnly = True
        Me.TextEditPostos.Size = New System.Drawing.Size(255, 20)
        Me.TextEditPostos.TabIndex = 31
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 352)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Postos"
        '
        'TextEditNome
        '
        Me.TextEditNome.Location = New System.Drawing.Point(145, 163)
        Me.TextEditNome.Name = "TextEditNome"
        Me.TextEditNome.ReadOnly = True
        Me.TextEditNome.Size = New System.Drawing.Size(255, 20)
        Me.TextEditNome.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Nome"
        '
        'FormLicenca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(416, 529)
        Me.Controls.Add(Me.TextEditNome)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextEditPostos)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextEditInstalacoesEfectuadas)
        Me.Controls.Add(Me.TextEditInstalacoesAutorizadas)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ButtonAtivar)
        Me.Controls.Add(Me.ButtonFechar)
        Me.Controls.Add(Me.TextEditChave)
        Me.Controls.Add(Me.TextEditLicencaValidaAte)
        Me.Controls.Add(Me.TextEditAdquiridoEm)
        Me.Controls.Add(Me.TextEditEmail)
        Me.Controls.Add(Me.TextEditNif)
        Me.Controls.Add(Me.TextEditCliente)
        Me.Controls.Add(Me.TextEditVersao)
        Me.Controls.Add(Me.TextEditProduto)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelValidoAte)
        Me.Controls.Add(Me.LabelAdquiridoEm)
        Me.Controls.Add(Me.LabelEmail)
        Me.Controls.Add(Me.LabelNIF)
        Me.Controls.Add(Me.LabelChave2)
        Me.Controls.Add(Me.LabelVersao)
        Me.Controls.Add(Me.LinkLabelEmail)
        Me.Controls.Add(Me.LabelProduto)
        Me.Controls.Add(Me.LinkLabel)
        Me.Controls.Add(Me.PictureBox)
        Me.Controls.Add(Me.TextEditEstado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormLicenca"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Licenciamento"
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelProduto As System.Windows.Forms.Label
    Friend WithEvents LinkLabelEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelVersao As System.Windows.Forms.Label
    Friend WithEvents LabelChave2 As System.Windows.Forms.Label
    Friend WithEvents LabelNIF As System.Windows.Forms.Label
    Friend WithEvents LabelEmail As System.Windows.Forms.Label
    Friend WithEvents LabelAdquiridoEm As System.Windows.Forms.Label
    Friend WithEvents LabelValidoAte As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    Friend WithEvents TextEditProduto As System.Windows.Forms.TextBox
    Friend WithEvents TextEditVersao As System.Windows.Forms.TextBox
    Friend WithEvents TextEditCliente As System.Windows.Forms.TextBox
    Friend WithEvents TextEditNif As System.Windows.Forms.TextBox
    Friend WithEvents TextEditEmail As System.Windows.Forms.TextBox
    Friend WithEvents TextEditAdquiridoEm As System.Windows.Forms.TextBox
    Friend WithEvents TextEditLicencaValidaAte As System.Windows.Forms.TextBox
    Friend WithEvents TextEditChave As System.Windows.Forms.TextBox
    Friend WithEvents ButtonFechar As System.Windows.Forms.Button
    Friend WithEvents ButtonAtivar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextEditEstado As System.Windows.Forms.TextBox
    Friend WithEvents TextEditInstalacoesEfectuadas As System.Windows.Forms.TextBox
    Friend WithEvents TextEditInstalacoesAutorizadas As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextEditPostos As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextEditNome As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
