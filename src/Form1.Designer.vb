Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents btnPerf As System.Windows.Forms.Button
    Friend WithEvents cboCategories As System.Windows.Forms.ComboBox
    Friend WithEvents cboInstances As System.Windows.Forms.ComboBox
    Friend WithEvents cboCounters As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnPerf = New System.Windows.Forms.Button()
        Me.cboCategories = New System.Windows.Forms.ComboBox()
        Me.cboInstances = New System.Windows.Forms.ComboBox()
        Me.cboCounters = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'btnPerf
        '
        Me.btnPerf.Location = New System.Drawing.Point(224, 8)
        Me.btnPerf.Name = "btnPerf"
        Me.btnPerf.Size = New System.Drawing.Size(64, 72)
        Me.btnPerf.TabIndex = 15
        Me.btnPerf.Text = "Visa värde"
        '
        'cboCategories
        '
        Me.cboCategories.Location = New System.Drawing.Point(8, 8)
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Size = New System.Drawing.Size(208, 21)
        Me.cboCategories.TabIndex = 16
        Me.cboCategories.Text = "Välj kategori"
        '
        'cboInstances
        '
        Me.cboInstances.Location = New System.Drawing.Point(8, 56)
        Me.cboInstances.Name = "cboInstances"
        Me.cboInstances.Size = New System.Drawing.Size(208, 21)
        Me.cboInstances.TabIndex = 18
        Me.cboInstances.Text = "Välj instans"
        '
        'cboCounters
        '
        Me.cboCounters.Location = New System.Drawing.Point(8, 32)
        Me.cboCounters.Name = "cboCounters"
        Me.cboCounters.Size = New System.Drawing.Size(208, 21)
        Me.cboCounters.TabIndex = 17
        Me.cboCounters.Text = "Välj räknare"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(296, 86)
        Me.Controls.Add(Me.btnPerf)
        Me.Controls.Add(Me.cboCategories)
        Me.Controls.Add(Me.cboInstances)
        Me.Controls.Add(Me.cboCounters)
        Me.Name = "Form1"
        Me.Text = "PerformanceCounters"
        Me.ResumeLayout(False)

    End Sub

End Class
