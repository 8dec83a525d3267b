<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContDiscrepancy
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
        Me.ContinuityDiscrepancyList = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'ContinuityDiscrepancyList
        '
        Me.ContinuityDiscrepancyList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContinuityDiscrepancyList.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContinuityDiscrepancyList.FormattingEnabled = True
        Me.ContinuityDiscrepancyList.HorizontalScrollbar = True
        Me.ContinuityDiscrepancyList.Name = "ContinuityDiscrepancyList"
        Me.ContinuityDiscrepancyList.TabIndex = 0
        '
        'frmContDiscrepancy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 500)
        Me.Controls.Add(Me.ContinuityDiscrepancyList)
        Me.Name = "frmContDiscrepancy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Continuity Discrepancy Summary"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContinuityDiscrepancyList As System.Windows.Forms.ListBox
End Class
