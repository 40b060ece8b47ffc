<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTestFirma
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtNombreFichero = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.txtNombreFicheroFirmado = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtCertificado = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.txtContrasena = New System.Windows.Forms.TextBox()
        Me.btnInfoCertificado = New System.Windows.Forms.Button()
        Me.label4 = New System.Windows.Forms.Label()
        Me.txtAlias = New System.Windows.Forms.TextBox()
        Me.btnFirmarFichero = New System.Windows.Forms.Button()
        Me.btnFirmarSinRepositorio = New System.Windows.Forms.Button()
        Me.btnFicheroXMLEntrada = New System.Windows.Forms.Button()
        Me.btnFicheroXMLSalida = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtThumbprint = New System.Windows.Forms.TextBox()
        Me.btnCargaCertificado = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(27, 24)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(85, 13)
        Me.label1.TabIndex = 3
        Me.label1.Text = "Fichero a Firmar:"
        '
        'txtNombreFichero
        '
        Me.txtNombreFichero.Location = New System.Drawing.Point(118, 24)
        Me.txtNombreFichero.Name = "txtNombreFichero"
        Me.txtNombreFichero.Size = New System.Drawing.Size(335, 20)
        Me.txtNombreFichero.TabIndex = 4
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(27, 57)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(85, 13)
        Me.label5.TabIndex = 12
        Me.label5.Text = "Fichero Firmado:"
        '
        'txtNombreFicheroFirmado
        '
        Me.txtNombreFicheroFirmado.Location = New System.Drawing.Point(118, 54)
        Me.txtNombreFicheroFirmado.Name = "txtNombreFicheroFirmado"
        Me.txtNombreFicheroFirmado.Size = New System.Drawing.Size(335, 20)
        Me.txtNombreFicheroFirmado.TabIndex = 13
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(27, 102)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(60, 13)
        Me.label2.TabIndex = 14
        Me.label2.Text = "Certificado:"
        '
        'txtCertificado
        '
        Me.txtCertificado.Location = New System.Drawing.Point(118, 102)
        Me.txtCertificado.Name = "txtCertificado"
        Me.txtCertificado.Size = New System.Drawing.Size(432, 20)
        Me.txtCertificado.TabIndex = 15
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(27, 141)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(64, 13)
        Me.label3.TabIndex = 16
        Me.label3.Text = "Contraseña:"
        '
        'txtContrasena
        '
        Me.txtContrasena.Location = New System.Drawing.Point(118, 138)
        Me.txtContrasena.Name = "txtContrasena"
        Me.txtContrasena.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtContrasena.Size = New System.Drawing.Size(163, 20)
        Me.txtContrasena.TabIndex = 17
        '
        'btnInfoCertificado
        '
        Me.btnInfoCertificado.Location = New System.Drawing.Point(301, 141)
        Me.btnInfoCertificado.Name = "btnInfoCertificado"
        Me.btnInfoCertificado.Size = New System.Drawing.Size(212, 25)
        Me.btnInfoCertificado.TabIndex = 18
        Me.btnInfoCertificado.Text = "Info Certificado"
        Me.btnInfoCertificado.UseVisualStyleBackColor = True
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(27, 180)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(32, 13)
        Me.label4.TabIndex = 19
        Me.label4.Text = "Alias:"
        '
        'txtAlias
        '
        Me.txtAlias.Location = New System.Drawing.Point(118, 177)
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.Size = New System.Drawing.Size(163, 20)
        Me.txtAlias.TabIndex = 20
        '
        'btnFirmarFichero
        '
        Me.btnFirmarFichero.Location = New System.Drawing.Point(150, 326)
        Me.btnFirmarFichero.Name = "btnFirmarFichero"
        Me.btnFirmarFichero.Size = New System.Drawing.Size(212, 25)
        Me.btnFirmarFichero.TabIndex = 21
        Me.btnFirmarFichero.Text = "Firmar Fichero (Repositorio)"
        Me.btnFirmarFichero.UseVisualStyleBackColor = True
        '
        'btnFirmarSinRepositorio
        '
        Me.btnFirmarSinRepositorio.Location = New System.Drawing.Point(118, 214)
        Me.btnFirmarSinRepositorio.Name = "btnFirmarSinRepositorio"
        Me.btnFirmarSinRepositorio.Size = New System.Drawing.Size(212, 25)
        Me.btnFirmarSinRepositorio.TabIndex = 22
        Me.btnFirmarSinRepositorio.Text = "Firmar Fichero (Sin repositorio)"
        Me.btnFirmarSinRepositorio.UseVisualStyleBackColor = True
        '
        'btnFicheroXMLEntrada
        '
        Me.btnFicheroXMLEntrada.Location = New System.Drawing.Point(459, 24)
        Me.btnFicheroXMLEntrada.Name = "btnFicheroXMLEntrada"
        Me.btnFicheroXMLEntrada.Size = New System.Drawing.Size(29, 24)
        Me.btnFicheroXMLEntrada.TabIndex = 23
        Me.btnFicheroXMLEntrada.Text = "..."
        Me.btnFicheroXMLEntrada.UseVisualStyleBackColor = True
        '
        'btnFicheroXMLSalida
        '
        Me.btnFicheroXMLSalida.Location = New System.Drawing.Point(459, 57)
        Me.btnFicheroXMLSalida.Name = "btnFicheroXMLSalida"
        Me.btnFicheroXMLSalida.Size = New System.Drawing.Size(27, 22)
        Me.btnFicheroXMLSalida.TabIndex = 26
        Me.btnFicheroXMLSalida.Text = "..."
        Me.btnFicheroXMLSalida.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(42, 300)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(102, 13)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "Certificado instalado"
        '
        'txtThumbprint
        '
        Me.txtThumbprint.Enabled = False
        Me.txtThumbprint.Location = New System.Drawing.Point(150, 300)
        Me.txtThumbprint.Name = "txtThumbprint"
        Me.txtThumbprint.Size = New System.Drawing.Size(264, 20)
        Me.txtThumbprint.TabIndex = 36
        '
        'btnCargaCertificado
        '
        Me.btnCargaCertificado.Location = New System.Drawing.Point(426, 298)
        Me.btnCargaCertificado.Name = "btnCargaCertificado"
        Me.btnCargaCertificado.Size = New System.Drawing.Size(27, 22)
        Me.btnCargaCertificado.TabIndex = 37
        Me.btnCargaCertificado.Text = "..."
        Me.btnCargaCertificado.UseVisualStyleBackColor = True
        '
        'frmTestFirma
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.btnCargaCertificado)
        Me.Controls.Add(Me.txtThumbprint)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btnFicheroXMLSalida)
        Me.Controls.Add(Me.btnFicheroXMLEntrada)
        Me.Controls.Add(Me.btnFirmarSinRepositorio)
        Me.Controls.Add(Me.btnFirmarFichero)
        Me.Controls.Add(Me.txtAlias)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.btnInfoCertificado)
        Me.Controls.Add(Me.txtContrasena)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.txtCertificado)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.txtNombreFicheroFirmado)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.txtNombreFichero)
        Me.Controls.Add(Me.label1)
        Me.Name = "frmTestFirma"
        Me.Text = "Test Firma v240424 (XMLFirmarT1_Test)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Private WithEvents label1 As Label
    Private WithEvents txtNombreFichero As TextBox
    Private WithEvents label5 As Label
    Private WithEvents txtNombreFicheroFirmado As TextBox
    Private WithEvents label2 As Label
    Private WithEvents txtCertificado As TextBox
    Private WithEvents label3 As Label
    Private WithEvents txtContrasena As TextBox
    Private WithEvents btnInfoCertificado As Button
    Private WithEvents label4 As Label
    Private WithEvents txtAlias As TextBox
    Private WithEvents btnFirmarFichero As Button
    Private WithEvents btnFirmarSinRepositorio As Button
    Private WithEvents btnFicheroXMLEntrada As Button
    Friend WithEvents btnFicheroXMLSalida As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents txtThumbprint As TextBox
    Friend WithEvents btnCargaCertificado As Button
End Class
