<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtPathBackUp = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.txtPathRestore = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ofdRestore = New System.Windows.Forms.OpenFileDialog()
        Me.sfdBackUp = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(31, 77)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "BackUp"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtPathBackUp
        '
        Me.txtPathBackUp.Location = New System.Drawing.Point(31, 42)
        Me.txtPathBackUp.Name = "txtPathBackUp"
        Me.txtPathBackUp.Size = New System.Drawing.Size(254, 20)
        Me.txtPathBackUp.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(291, 40)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Examine"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(291, 157)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Examine"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'txtPathRestore
        '
        Me.txtPathRestore.Location = New System.Drawing.Point(31, 159)
        Me.txtPathRestore.Name = "txtPathRestore"
        Me.txtPathRestore.Size = New System.Drawing.Size(254, 20)
        Me.txtPathRestore.TabIndex = 4
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(31, 194)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Restore"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ofdRestore
        '
        Me.ofdRestore.FileName = "OpenFileDialog1"
        '
        'TestForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 248)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.txtPathRestore)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtPathBackUp)
        Me.Controls.Add(Me.Button1)
        Me.Name = "TestForm"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtPathBackUp As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents txtPathRestore As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ofdRestore As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfdBackUp As System.Windows.Forms.SaveFileDialog

End Class
