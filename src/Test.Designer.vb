<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Test
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.txtCallWebServices = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(26, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(134, 30)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "UpdateCustomers"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(26, 61)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(134, 30)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "UpdateDossier"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(201, 12)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(134, 30)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "GetCustomers"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(201, 61)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(134, 30)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "GetDossiers"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(26, 340)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(134, 30)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Configurazione"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(26, 106)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(134, 30)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "CheckPratica"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(26, 186)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(134, 30)
        Me.Button7.TabIndex = 6
        Me.Button7.Text = "Invia Pratica"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(26, 160)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(134, 20)
        Me.TextBox1.TabIndex = 7
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(201, 160)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(134, 20)
        Me.TextBox2.TabIndex = 9
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(201, 186)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(134, 30)
        Me.Button8.TabIndex = 8
        Me.Button8.Text = "Ricevi Pratica"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(26, 276)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(134, 30)
        Me.Button9.TabIndex = 10
        Me.Button9.Text = "Allineamento clienti"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(26, 222)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(134, 30)
        Me.Button10.TabIndex = 11
        Me.Button10.Text = "Elimina Pratica"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(201, 222)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(134, 30)
        Me.Button11.TabIndex = 12
        Me.Button11.Text = "Invia Ricevi"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(201, 276)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(134, 30)
        Me.Button12.TabIndex = 13
        Me.Button12.Text = "Get DMS user"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'txtCallWebServices
        '
        Me.txtCallWebServices.Location = New System.Drawing.Point(201, 340)
        Me.txtCallWebServices.Name = "txtCallWebServices"
        Me.txtCallWebServices.Size = New System.Drawing.Size(134, 30)
        Me.txtCallWebServices.TabIndex = 14
        Me.txtCallWebServices.Text = "Chiama servizi web"
        Me.txtCallWebServices.UseVisualStyleBackColor = True
        '
        'Test
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 382)
        Me.Controls.Add(Me.txtCallWebServices)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Test"
        Me.Text = "Test"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents txtCallWebServices As System.Windows.Forms.Button
End Class
