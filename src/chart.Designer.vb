<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class chart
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ch = New Global.System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.SuspendLayout()
        '
        'ch
        '
        Me.ch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ch.Name = "ch"
        Me.ch.TabIndex = 0
        '
        'chart
        '
        Me.ClientSize = New System.Drawing.Size(640, 400)
        Me.Controls.Add(Me.ch)
        Me.Name = "chart"
        Me.Text = "Chart"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ch As Global.System.Windows.Forms.DataVisualization.Charting.Chart
End Class
