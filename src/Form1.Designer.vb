<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.cmdTest1 = New System.Windows.Forms.Button()
        Me.txtTest1 = New System.Windows.Forms.TextBox()
        Me.txtTest2 = New System.Windows.Forms.TextBox()
        Me.cmdTest2 = New System.Windows.Forms.Button()
        Me.txtTest3 = New System.Windows.Forms.TextBox()
        Me.cmdTest3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdTest1
        '
        Me.cmdTest1.Location = New System.Drawing.Point(12, 12)
        Me.cmdTest1.Name = "cmdTest1"
        Me.cmdTest1.Size = New System.Drawing.Size(161, 35)
        Me.cmdTest1.TabIndex = 0
        Me.cmdTest1.Text = "Test 1"
        Me.cmdTest1.UseVisualStyleBackColor = True
        '
        'txtTest1
        '
        Me.txtTest1.Location = New System.Drawing.Point(12, 53)
        Me.txtTest1.Multiline = True
        Me.txtTest1.Name = "txtTest1"
        Me.txtTest1.Size = New System.Drawing.Size(161, 205)
        Me.txtTest1.TabIndex = 1
        '
        'txtTest2
        '
        Me.txtTest2.Location = New System.Drawing.Point(179, 53)
        Me.txtTest2.Multiline = True
        Me.txtTest2.Name = "txtTest2"
        Me.txtTest2.Size = New System.Drawing.Size(161, 205)
        Me.txtTest2.TabIndex = 3
        '
        'cmdTest2
        '
        Me.cmdTest2.Location = New System.Drawing.Point(179, 12)
        Me.cmdTest2.Name = "cmdTest2"
        Me.cmdTest2.Size = New System.Drawing.Size(161, 35)
        Me.cmdTest2.TabIndex = 2
        Me.cmdTest2.Text = "Test 2"
        Me.cmdTest2.UseVisualStyleBackColor = True
        '
        'txtTest3
        '
        Me.txtTest3.Location = New System.Drawing.Point(346, 53)
        Me.txtTest3.Multiline = True
        Me.txtTest3.Name = "txtTest3"
        Me.txtTest3.Size = New System.Drawing.Size(161, 205)
        Me.txtTest3.TabIndex = 5
        '
        'cmdTest3
        '
        Me.cmdTest3.Location = New System.Drawing.Point(346, 12)
        Me.cmdTest3.Name = "cmdTest3"
        Me.cmdTest3.Size = New System.Drawing.Size(161, 35)
        Me.cmdTest3.TabIndex = 4
        Me.cmdTest3.Text = "Test 3"
        Me.cmdTest3.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 268)
        Me.Controls.Add(Me.txtTest3)
        Me.Controls.Add(Me.cmdTest3)
        Me.Controls.Add(Me.txtTest2)
        Me.Controls.Add(Me.cmdTest2)
        Me.Controls.Add(Me.txtTest1)
        Me.Controls.Add(Me.cmdTest1)
        Me.Name = "Form1"
        Me.Text = "Test FTP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdTest1 As System.Windows.Forms.Button
    Friend WithEvents txtTest1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTest2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdTest2 As System.Windows.Forms.Button
    Friend WithEvents txtTest3 As System.Windows.Forms.TextBox
    Friend WithEvents cmdTest3 As System.Windows.Forms.Button

End Class
