<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScriptEditor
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
        Me.txtEditScript = New System.Windows.Forms.TextBox()
        Me.showErrors = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'txtEditScript
        '
        Me.txtEditScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEditScript.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEditScript.Multiline = True
        Me.txtEditScript.Name = "txtEditScript"
        Me.txtEditScript.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtEditScript.TabIndex = 0
        Me.txtEditScript.WordWrap = False
        '
        'showErrors
        '
        Me.showErrors.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.showErrors.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.showErrors.FormattingEnabled = True
        Me.showErrors.HorizontalScrollbar = True
        Me.showErrors.Name = "showErrors"
        Me.showErrors.Size = New System.Drawing.Size(764, 112)
        Me.showErrors.TabIndex = 1
        '
        'frmScriptEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 600)
        Me.Controls.Add(Me.txtEditScript)
        Me.Controls.Add(Me.showErrors)
        Me.Name = "frmScriptEditor"
        Me.Text = "Script Editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtEditScript As System.Windows.Forms.TextBox
    Friend WithEvents showErrors As System.Windows.Forms.ListBox
End Class
