Partial Public Class frmList
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.lstHide = New System.Windows.Forms.ListBox()
        Me.dlgAdd = New System.Windows.Forms.OpenFileDialog()
        Me.btnAdddirec = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.chkRepeat = New System.Windows.Forms.CheckBox()
        Me.btnRemoveAll = New System.Windows.Forms.Button()
        Me.PL_GrpBox1 = New System.Windows.Forms.GroupBox()
        Me.PL_GrpBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstFiles
        '
        Me.lstFiles.AllowDrop = True
        Me.lstFiles.BackColor = System.Drawing.SystemColors.WindowFrame
        Me.lstFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFiles.ForeColor = System.Drawing.Color.Lime
        Me.lstFiles.HorizontalScrollbar = True
        Me.lstFiles.ItemHeight = 12
        Me.lstFiles.Location = New System.Drawing.Point(0, 0)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFiles.Size = New System.Drawing.Size(240, 112)
        Me.lstFiles.TabIndex = 0
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnAdd.Location = New System.Drawing.Point(4, 8)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(28, 20)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'btnRemove
        '
        Me.btnRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Location = New System.Drawing.Point(84, 8)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(32, 20)
        Me.btnRemove.TabIndex = 2
        Me.btnRemove.Text = "Rem"
        Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'lstHide
        '
        Me.lstHide.AllowDrop = True
        Me.lstHide.HorizontalScrollbar = True
        Me.lstHide.Location = New System.Drawing.Point(12, 28)
        Me.lstHide.Name = "lstHide"
        Me.lstHide.ScrollAlwaysVisible = True
        Me.lstHide.Size = New System.Drawing.Size(200, 69)
        Me.lstHide.TabIndex = 3
        Me.lstHide.Visible = False
        '
        'dlgAdd
        '
        Me.dlgAdd.Multiselect = True
        '
        'btnAdddirec
        '
        Me.btnAdddirec.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdddirec.Location = New System.Drawing.Point(36, 8)
        Me.btnAdddirec.Name = "btnAdddirec"
        Me.btnAdddirec.Size = New System.Drawing.Size(44, 20)
        Me.btnAdddirec.TabIndex = 4
        Me.btnAdddirec.Text = "Add Dir"
        Me.btnAdddirec.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'chkRepeat
        '
        Me.chkRepeat.Location = New System.Drawing.Point(168, 8)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(60, 20)
        Me.chkRepeat.TabIndex = 5
        Me.chkRepeat.Text = "Repeat"
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveAll.Location = New System.Drawing.Point(120, 8)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(44, 20)
        Me.btnRemoveAll.TabIndex = 6
        Me.btnRemoveAll.Text = "Rem All"
        '
        'PL_GrpBox1
        '
        Me.PL_GrpBox1.Controls.Add(Me.btnAdd)
        Me.PL_GrpBox1.Controls.Add(Me.chkRepeat)
        Me.PL_GrpBox1.Controls.Add(Me.btnRemoveAll)
        Me.PL_GrpBox1.Controls.Add(Me.btnRemove)
        Me.PL_GrpBox1.Controls.Add(Me.btnAdddirec)
        Me.PL_GrpBox1.Location = New System.Drawing.Point(0, 108)
        Me.PL_GrpBox1.Name = "PL_GrpBox1"
        Me.PL_GrpBox1.Size = New System.Drawing.Size(236, 32)
        Me.PL_GrpBox1.TabIndex = 7
        Me.PL_GrpBox1.TabStop = False
        '
        'frmList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(240, 160)
        Me.ControlBox = False
        Me.Controls.Add(Me.PL_GrpBox1)
        Me.Controls.Add(Me.lstHide)
        Me.Controls.Add(Me.lstFiles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(500, 500)
        Me.MinimumSize = New System.Drawing.Size(240, 168)
        Me.Name = "frmList"
        Me.ShowInTaskbar = False
        Me.Text = "Play List"
        Me.PL_GrpBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lstHide As System.Windows.Forms.ListBox
    Friend WithEvents dlgAdd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents btnAdddirec As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents PL_GrpBox1 As System.Windows.Forms.GroupBox
End Class
