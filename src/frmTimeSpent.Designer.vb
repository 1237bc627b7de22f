<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeSpent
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
        Me.dgvTimeSpent = New System.Windows.Forms.DataGridView()
        CType(Me.dgvTimeSpent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvTimeSpent
        '
        Me.dgvTimeSpent.AllowUserToAddRows = False
        Me.dgvTimeSpent.AllowUserToDeleteRows = False
        Me.dgvTimeSpent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTimeSpent.Name = "dgvTimeSpent"
        Me.dgvTimeSpent.ReadOnly = True
        Me.dgvTimeSpent.TabIndex = 0
        '
        'frmTimeSpent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 400)
        Me.Controls.Add(Me.dgvTimeSpent)
        Me.Name = "frmTimeSpent"
        Me.Text = "Time Report"
        CType(Me.dgvTimeSpent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvTimeSpent As System.Windows.Forms.DataGridView
End Class
