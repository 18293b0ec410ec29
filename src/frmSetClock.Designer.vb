<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetClock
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
        Me.lblHeure = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dtpHeure = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'lblHeure
        '
        Me.lblHeure.AutoSize = True
        Me.lblHeure.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeure.Location = New System.Drawing.Point(50, 16)
        Me.lblHeure.Name = "lblHeure"
        Me.lblHeure.Size = New System.Drawing.Size(127, 16)
        Me.lblHeure.TabIndex = 1
        Me.lblHeure.Text = "Heure à paramétrer :"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(65, 67)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(83, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'dtpHeure
        '
        Me.dtpHeure.CustomFormat = "dd/MM/yy HH:mm:ss"
        Me.dtpHeure.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpHeure.Location = New System.Drawing.Point(37, 41)
        Me.dtpHeure.Name = "dtpHeure"
        Me.dtpHeure.Size = New System.Drawing.Size(140, 20)
        Me.dtpHeure.TabIndex = 5
        Me.dtpHeure.Value = New Date(2017, 12, 13, 11, 58, 0, 0)
        '
        'frmSetClock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 120)
        Me.ControlBox = False
        Me.Controls.Add(Me.dtpHeure)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblHeure)
        Me.Name = "frmSetClock"
        Me.Text = "Heure"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHeure As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents dtpHeure As System.Windows.Forms.DateTimePicker
End Class
