<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGetList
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
        Me.lbItems = New System.Windows.Forms.ListBox()
        Me.txtDefine = New System.Windows.Forms.TextBox()
        Me.bbnOK = New System.Windows.Forms.Button()
        Me.bbnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbItems
        '
        Me.lbItems.FormattingEnabled = True
        Me.lbItems.Location = New System.Drawing.Point(12, 12)
        Me.lbItems.Name = "lbItems"
        Me.lbItems.Size = New System.Drawing.Size(180, 238)
        Me.lbItems.TabIndex = 0
        '
        'txtDefine
        '
        Me.txtDefine.Location = New System.Drawing.Point(198, 12)
        Me.txtDefine.Multiline = True
        Me.txtDefine.Name = "txtDefine"
        Me.txtDefine.ReadOnly = True
        Me.txtDefine.Size = New System.Drawing.Size(180, 200)
        Me.txtDefine.TabIndex = 1
        '
        'bbnOK
        '
        Me.bbnOK.Location = New System.Drawing.Point(222, 225)
        Me.bbnOK.Name = "bbnOK"
        Me.bbnOK.Size = New System.Drawing.Size(75, 25)
        Me.bbnOK.TabIndex = 2
        Me.bbnOK.Text = "OK"
        Me.bbnOK.UseVisualStyleBackColor = True
        '
        'bbnCancel
        '
        Me.bbnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bbnCancel.Location = New System.Drawing.Point(303, 225)
        Me.bbnCancel.Name = "bbnCancel"
        Me.bbnCancel.Size = New System.Drawing.Size(75, 25)
        Me.bbnCancel.TabIndex = 3
        Me.bbnCancel.Text = "Cancel"
        Me.bbnCancel.UseVisualStyleBackColor = True
        '
        'frmGetList
        '
        Me.AcceptButton = Me.bbnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bbnCancel
        Me.ClientSize = New System.Drawing.Size(390, 262)
        Me.Controls.Add(Me.bbnCancel)
        Me.Controls.Add(Me.bbnOK)
        Me.Controls.Add(Me.txtDefine)
        Me.Controls.Add(Me.lbItems)
        Me.Name = "frmGetList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Value"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbItems As ListBox
    Friend WithEvents txtDefine As TextBox
    Friend WithEvents bbnOK As Button
    Friend WithEvents bbnCancel As Button
End Class
