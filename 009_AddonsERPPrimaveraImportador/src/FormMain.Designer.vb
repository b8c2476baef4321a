<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Me.LabelEmpresa = New System.Windows.Forms.Label()
        Me.LabelUtilizador = New System.Windows.Forms.Label()
        Me.LabelPassword = New System.Windows.Forms.Label()
        Me.TextBoxEmpresa = New System.Windows.Forms.TextBox()
        Me.TextBoxUtilizador = New System.Windows.Forms.TextBox()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.LinkLabelSuporte = New System.Windows.Forms.LinkLabel()
        Me.ButtonAbrir = New System.Windows.Forms.Button()
        Me.ButtonCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelEmpresa
        '
        Me.LabelEmpresa.AutoSize = True
        Me.LabelEmpresa.Location = New System.Drawing.Point(12, 15)
        Me.LabelEmpresa.Name = "LabelEmpresa"
        Me.LabelEmpresa.Size = New System.Drawing.Size(48, 13)
        Me.LabelEmpresa.TabIndex = 0
        Me.LabelEmpresa.Text = "Empresa"
        '
        'LabelUtilizador
        '
        Me.LabelUtilizador.AutoSize = True
        Me.LabelUtilizador.Location = New System.Drawing.Point(12, 41)
        Me.LabelUtilizador.Name = "LabelUtilizador"
        Me.LabelUtilizador.Size = New System.Drawing.Size(50, 13)
        Me.LabelUtilizador.TabIndex = 2
        Me.LabelUtilizador.Text = "Utilizador"
        '
        'LabelPassword
        '
        Me.LabelPassword.AutoSize = True
        Me.LabelPassword.Location = New System.Drawing.Point(12, 67)
        Me.LabelPassword.Name = "LabelPassword"
        Me.LabelPassword.Size = New System.Drawing.Size(53, 13)
        Me.LabelPassword.TabIndex = 4
        Me.LabelPassword.Text = "Password"
        '
        'TextBoxEmpresa
        '
        Me.TextBoxEmpresa.Location = New System.Drawing.Point(90, 12)
        Me.TextBoxEmpresa.Name = "TextBoxEmpresa"
        Me.TextBoxEmpresa.Size = New System.Drawing.Size(200, 20)
        Me.TextBoxEmpresa.TabIndex = 1
        '
        'TextBoxUtilizador
        '
        Me.TextBoxUtilizador.Location = New System.Drawing.Point(90, 38)
        Me.TextBoxUtilizador.Name = "TextBoxUtilizador"
        Me.TextBoxUtilizador.Size = New System.Drawing.Size(200, 20)
        Me.TextBoxUtilizador.TabIndex = 3
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Location = New System.Drawing.Point(90, 64)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPassword.Size = New System.Drawing.Size(200, 20)
        Me.TextBoxPassword.TabIndex = 5
        '
        'LinkLabelSuporte
        '
        Me.LinkLabelSuporte.AutoSize = True
        Me.LinkLabelSuporte.Location = New System.Drawing.Point(12, 105)
        Me.LinkLabelSuporte.Name = "LinkLabelSuporte"
        Me.LinkLabelSuporte.Size = New System.Drawing.Size(44, 13)
        Me.LinkLabelSuporte.TabIndex = 8
        Me.LinkLabelSuporte.TabStop = True
        Me.LinkLabelSuporte.Text = "Suporte"
        '
        'ButtonAbrir
        '
        Me.ButtonAbrir.Location = New System.Drawing.Point(134, 100)
        Me.ButtonAbrir.Name = "ButtonAbrir"
        Me.ButtonAbrir.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAbrir.TabIndex = 6
        Me.ButtonAbrir.Text = "Abrir"
        Me.ButtonAbrir.UseVisualStyleBackColor = True
        '
        'ButtonCancelar
        '
        Me.ButtonCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancelar.Location = New System.Drawing.Point(215, 100)
        Me.ButtonCancelar.Name = "ButtonCancelar"
        Me.ButtonCancelar.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancelar.TabIndex = 7
        Me.ButtonCancelar.Text = "Cancelar"
        Me.ButtonCancelar.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AcceptButton = Me.ButtonAbrir
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancelar
        Me.ClientSize = New System.Drawing.Size(302, 135)
        Me.Controls.Add(Me.LabelEmpresa)
        Me.Controls.Add(Me.TextBoxEmpresa)
        Me.Controls.Add(Me.LabelUtilizador)
        Me.Controls.Add(Me.TextBoxUtilizador)
        Me.Controls.Add(Me.LabelPassword)
        Me.Controls.Add(Me.TextBoxPassword)
        Me.Controls.Add(Me.ButtonAbrir)
        Me.Controls.Add(Me.ButtonCancelar)
        Me.Controls.Add(Me.LinkLabelSuporte)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importador"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelEmpresa As System.Windows.Forms.Label
    Friend WithEvents LabelUtilizador As System.Windows.Forms.Label
    Friend WithEvents LabelPassword As System.Windows.Forms.Label
    Friend WithEvents TextBoxEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUtilizador As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabelSuporte As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonAbrir As System.Windows.Forms.Button
    Friend WithEvents ButtonCancelar As System.Windows.Forms.Button
End Class
