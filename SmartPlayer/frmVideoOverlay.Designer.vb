Partial Public Class frmVideoOverlay
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
    Friend WithEvents lblMetadata As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMetadata = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblMetadata
        '
        Me.lblMetadata.AutoSize = True
        Me.lblMetadata.BackColor = System.Drawing.Color.Black
        Me.lblMetadata.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMetadata.ForeColor = System.Drawing.Color.Yellow
        Me.lblMetadata.Location = New System.Drawing.Point(8, 8)
        Me.lblMetadata.Name = "lblMetadata"
        Me.lblMetadata.Size = New System.Drawing.Size(0, 18)
        Me.lblMetadata.TabIndex = 0
        '
        'frmVideoOverlay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(232, 176)
        Me.Controls.Add(Me.lblMetadata)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVideoOverlay"
        Me.ShowInTaskbar = False
        Me.Text = "frmVideoOverlay"
        Me.TransparencyKey = System.Drawing.SystemColors.Control
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
