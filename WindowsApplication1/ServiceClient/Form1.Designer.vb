<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Lbl = New System.Windows.Forms.Label()
        Me.ButClose = New System.Windows.Forms.Button()
        Me.ButConnect = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Lbl
        '
        Me.Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl.ForeColor = System.Drawing.Color.Blue
        Me.Lbl.Location = New System.Drawing.Point(12, 38)
        Me.Lbl.Name = "Lbl"
        Me.Lbl.Size = New System.Drawing.Size(709, 124)
        Me.Lbl.TabIndex = 0
        Me.Lbl.Text = "Label1"
        '
        'ButClose
        '
        Me.ButClose.Location = New System.Drawing.Point(644, 182)
        Me.ButClose.Name = "ButClose"
        Me.ButClose.Size = New System.Drawing.Size(77, 27)
        Me.ButClose.TabIndex = 1
        Me.ButClose.Text = "Close"
        Me.ButClose.UseVisualStyleBackColor = True
        Me.ButClose.Visible = False
        '
        'ButConnect
        '
        Me.ButConnect.Location = New System.Drawing.Point(561, 182)
        Me.ButConnect.Name = "ButConnect"
        Me.ButConnect.Size = New System.Drawing.Size(77, 27)
        Me.ButConnect.TabIndex = 2
        Me.ButConnect.Text = "Connect"
        Me.ButConnect.UseVisualStyleBackColor = True
        Me.ButConnect.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(733, 221)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButConnect)
        Me.Controls.Add(Me.ButClose)
        Me.Controls.Add(Me.Lbl)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MDA Online"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Lbl As System.Windows.Forms.Label
    Friend WithEvents ButClose As System.Windows.Forms.Button
    Friend WithEvents ButConnect As System.Windows.Forms.Button

End Class
