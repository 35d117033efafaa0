<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GetLicenceOrEvaluateRadForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GetLicenceOrEvaluateRadForm))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.RadButtonGetLicence = New System.Windows.Forms.Button()
        Me.RadButtonEvaluate = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblTitle.Location = New System.Drawing.Point(12, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(457, 52)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Print Just 1"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(13, 65)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(456, 209)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Label2"
        '
        'RadButtonGetLicence
        '
        Me.RadButtonGetLicence.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadButtonGetLicence.Location = New System.Drawing.Point(9, 298)
        Me.RadButtonGetLicence.Name = "RadButtonGetLicence"
        Me.RadButtonGetLicence.Size = New System.Drawing.Size(208, 49)
        Me.RadButtonGetLicence.TabIndex = 2
        Me.RadButtonGetLicence.Text = "Get licence"
        '
        'RadButtonEvaluate
        '
        Me.RadButtonEvaluate.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadButtonEvaluate.Location = New System.Drawing.Point(252, 298)
        Me.RadButtonEvaluate.Name = "RadButtonEvaluate"
        Me.RadButtonEvaluate.Size = New System.Drawing.Size(208, 49)
        Me.RadButtonEvaluate.TabIndex = 3
        Me.RadButtonEvaluate.Text = "Evaluate"
        '
        'GetLicenceOrEvaluateRadForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(481, 358)
        Me.Controls.Add(Me.RadButtonEvaluate)
        Me.Controls.Add(Me.RadButtonGetLicence)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.lblTitle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GetLicenceOrEvaluateRadForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GetLicenceOrEvaluateRadForm"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents RadButtonGetLicence As System.Windows.Forms.Button
    Friend WithEvents RadButtonEvaluate As System.Windows.Forms.Button
End Class
