<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditFilter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lbFilters = New System.Windows.Forms.ListBox()
        Me.bbnCancel = New System.Windows.Forms.Button()
        Me.bbnSave = New System.Windows.Forms.Button()
        Me.bbnDefine = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bbnEdit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbFilters
        '
        Me.lbFilters.FormattingEnabled = True
        Me.lbFilters.Location = New System.Drawing.Point(12, 12)
        Me.lbFilters.Name = "lbFilters"
        Me.lbFilters.Size = New System.Drawing.Size(141, 459)
        Me.lbFilters.TabIndex = 0
        '
        'bbnCancel
        '
        Me.bbnCancel.Location = New System.Drawing.Point(350, 423)
        Me.bbnCancel.Name = "bbnCancel"
        Me.bbnCancel.Size = New System.Drawing.Size(75, 25)
        Me.bbnCancel.TabIndex = 40
        Me.bbnCancel.Text = "Cancel"
        Me.bbnCancel.UseVisualStyleBackColor = True
        '
        'bbnSave
        '
        Me.bbnSave.Location = New System.Drawing.Point(350, 454)
        Me.bbnSave.Name = "bbnSave"
        Me.bbnSave.Size = New System.Drawing.Size(75, 23)
        Me.bbnSave.TabIndex = 39
        Me.bbnSave.Text = "Use"
        Me.bbnSave.UseVisualStyleBackColor = True
        '
        'bbnDefine
        '
        Me.bbnDefine.Location = New System.Drawing.Point(350, 12)
        Me.bbnDefine.Name = "bbnDefine"
        Me.bbnDefine.Size = New System.Drawing.Size(75, 25)
        Me.bbnDefine.TabIndex = 41
        Me.bbnDefine.Text = "Help"
        Me.bbnDefine.UseVisualStyleBackColor = True
        '
        'bbnEdit
        '
        Me.bbnEdit.Location = New System.Drawing.Point(350, 43)
        Me.bbnEdit.Name = "bbnEdit"
        Me.bbnEdit.Size = New System.Drawing.Size(75, 25)
        Me.bbnEdit.TabIndex = 42
        Me.bbnEdit.Text = "Edit"
        Me.bbnEdit.UseVisualStyleBackColor = True
        '
        'frmEditFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(428, 480)
        Me.Controls.Add(Me.bbnEdit)
        Me.Controls.Add(Me.bbnDefine)
        Me.Controls.Add(Me.bbnCancel)
        Me.Controls.Add(Me.bbnSave)
        Me.Controls.Add(Me.lbFilters)
        Me.Name = "frmEditFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Form2"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lbFilters As ListBox
    Friend WithEvents bbnCancel As Button
    Friend WithEvents bbnSave As Button
    Friend WithEvents bbnDefine As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents bbnEdit As Button
End Class
