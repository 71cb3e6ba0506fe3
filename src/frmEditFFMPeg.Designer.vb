<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditFFMPeg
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
        Me.gbText = New System.Windows.Forms.GroupBox()
        Me.bbnINsert = New System.Windows.Forms.Button()
        Me.gbSelectTypes = New System.Windows.Forms.GroupBox()
        Me.lbSelectTypes = New System.Windows.Forms.ListBox()
        Me.txtScript = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.edtDesc = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbFunctions = New System.Windows.Forms.ListBox()
        Me.bbnPaste = New System.Windows.Forms.Button()
        Me.bbnCopy = New System.Windows.Forms.Button()
        Me.bbnTest = New System.Windows.Forms.Button()
        Me.bbnSave = New System.Windows.Forms.Button()
        Me.bbnCancel = New System.Windows.Forms.Button()
        Me.bbnSaveAs = New System.Windows.Forms.Button()
        Me.gbStream = New System.Windows.Forms.GroupBox()
        Me.gbLayout = New System.Windows.Forms.GroupBox()
        Me.lbOutput = New System.Windows.Forms.ListBox()
        Me.gbAnalysis = New System.Windows.Forms.GroupBox()
        Me.cbAnalysisType = New System.Windows.Forms.ComboBox()
        Me.bbnExpandFiles = New System.Windows.Forms.Button()
        Me.bbnExpandAll = New System.Windows.Forms.Button()
        Me.bbnFirst = New System.Windows.Forms.Button()
        Me.bbnPrevious = New System.Windows.Forms.Button()
        Me.bbnNext = New System.Windows.Forms.Button()
        Me.bbnLast = New System.Windows.Forms.Button()
        Me.gbText.SuspendLayout()
        Me.gbSelectTypes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbStream.SuspendLayout()
        Me.gbLayout.SuspendLayout()
        Me.gbAnalysis.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbText
        '
        Me.gbText.Controls.Add(Me.bbnINsert)
        Me.gbText.Controls.Add(Me.gbSelectTypes)
        Me.gbText.Controls.Add(Me.txtScript)
        Me.gbText.Controls.Add(Me.Label1)
        Me.gbText.Controls.Add(Me.edtDesc)
        Me.gbText.Controls.Add(Me.GroupBox1)
        Me.gbText.Location = New System.Drawing.Point(81, 12)
        Me.gbText.Name = "gbText"
        Me.gbText.Size = New System.Drawing.Size(532, 322)
        Me.gbText.TabIndex = 129
        Me.gbText.TabStop = False
        Me.gbText.Text = "Script Command"
        '
        'bbnINsert
        '
        Me.bbnINsert.Location = New System.Drawing.Point(442, 140)
        Me.bbnINsert.Name = "bbnINsert"
        Me.bbnINsert.Size = New System.Drawing.Size(67, 19)
        Me.bbnINsert.TabIndex = 137
        Me.bbnINsert.Text = "Insert"
        Me.bbnINsert.UseVisualStyleBackColor = True
        '
        'gbSelectTypes
        '
        Me.gbSelectTypes.Controls.Add(Me.lbSelectTypes)
        Me.gbSelectTypes.Location = New System.Drawing.Point(432, 19)
        Me.gbSelectTypes.Name = "gbSelectTypes"
        Me.gbSelectTypes.Size = New System.Drawing.Size(88, 126)
        Me.gbSelectTypes.TabIndex = 146
        Me.gbSelectTypes.TabStop = False
        Me.gbSelectTypes.Text = "Item Types"
        '
        'lbSelectTypes
        '
        Me.lbSelectTypes.FormattingEnabled = True
        Me.lbSelectTypes.Location = New System.Drawing.Point(10, 20)
        Me.lbSelectTypes.Name = "lbSelectTypes"
        Me.lbSelectTypes.Size = New System.Drawing.Size(72, 95)
        Me.lbSelectTypes.TabIndex = 0
        '
        'txtScript
        '
        Me.txtScript.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScript.Location = New System.Drawing.Point(6, 19)
        Me.txtScript.Name = "txtScript"
        Me.txtScript.Size = New System.Drawing.Size(420, 216)
        Me.txtScript.TabIndex = 144
        Me.txtScript.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 238)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "Description (Optional)"
        '
        'edtDesc
        '
        Me.edtDesc.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtDesc.Location = New System.Drawing.Point(6, 253)
        Me.edtDesc.Multiline = True
        Me.edtDesc.Name = "edtDesc"
        Me.edtDesc.Size = New System.Drawing.Size(420, 69)
        Me.edtDesc.TabIndex = 142
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbFunctions)
        Me.GroupBox1.Location = New System.Drawing.Point(442, 209)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(88, 119)
        Me.GroupBox1.TabIndex = 147
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Function"
        '
        'lbFunctions
        '
        Me.lbFunctions.FormattingEnabled = True
        Me.lbFunctions.Location = New System.Drawing.Point(6, 19)
        Me.lbFunctions.Name = "lbFunctions"
        Me.lbFunctions.Size = New System.Drawing.Size(72, 82)
        Me.lbFunctions.TabIndex = 149
        '
        'bbnPaste
        '
        Me.bbnPaste.Location = New System.Drawing.Point(762, 64)
        Me.bbnPaste.Name = "bbnPaste"
        Me.bbnPaste.Size = New System.Drawing.Size(72, 27)
        Me.bbnPaste.TabIndex = 140
        Me.bbnPaste.Text = "Paste"
        Me.bbnPaste.UseVisualStyleBackColor = True
        '
        'bbnCopy
        '
        Me.bbnCopy.Location = New System.Drawing.Point(762, 31)
        Me.bbnCopy.Name = "bbnCopy"
        Me.bbnCopy.Size = New System.Drawing.Size(72, 27)
        Me.bbnCopy.TabIndex = 139
        Me.bbnCopy.Text = "Copy"
        Me.bbnCopy.UseVisualStyleBackColor = True
        '
        'bbnTest
        '
        Me.bbnTest.Location = New System.Drawing.Point(3, 12)
        Me.bbnTest.Name = "bbnTest"
        Me.bbnTest.Size = New System.Drawing.Size(72, 27)
        Me.bbnTest.TabIndex = 138
        Me.bbnTest.Text = "Test"
        Me.bbnTest.UseVisualStyleBackColor = True
        '
        'bbnSave
        '
        Me.bbnSave.Enabled = False
        Me.bbnSave.Location = New System.Drawing.Point(3, 275)
        Me.bbnSave.Name = "bbnSave"
        Me.bbnSave.Size = New System.Drawing.Size(72, 27)
        Me.bbnSave.TabIndex = 137
        Me.bbnSave.Text = "Save"
        Me.bbnSave.UseVisualStyleBackColor = True
        '
        'bbnCancel
        '
        Me.bbnCancel.Location = New System.Drawing.Point(756, 304)
        Me.bbnCancel.Name = "bbnCancel"
        Me.bbnCancel.Size = New System.Drawing.Size(72, 27)
        Me.bbnCancel.TabIndex = 136
        Me.bbnCancel.Text = "Done"
        Me.bbnCancel.UseVisualStyleBackColor = True
        '
        'bbnSaveAs
        '
        Me.bbnSaveAs.Enabled = False
        Me.bbnSaveAs.Location = New System.Drawing.Point(3, 308)
        Me.bbnSaveAs.Name = "bbnSaveAs"
        Me.bbnSaveAs.Size = New System.Drawing.Size(72, 27)
        Me.bbnSaveAs.TabIndex = 146
        Me.bbnSaveAs.Text = "Save As"
        Me.bbnSaveAs.UseVisualStyleBackColor = True
        '
        'gbStream
        '
        Me.gbStream.Controls.Add(Me.gbLayout)
        Me.gbStream.Location = New System.Drawing.Point(607, 16)
        Me.gbStream.Name = "gbStream"
        Me.gbStream.Size = New System.Drawing.Size(149, 263)
        Me.gbStream.TabIndex = 148
        Me.gbStream.TabStop = False
        Me.gbStream.Text = "Output Scripts"
        '
        'gbLayout
        '
        Me.gbLayout.Controls.Add(Me.lbOutput)
        Me.gbLayout.Location = New System.Drawing.Point(6, 24)
        Me.gbLayout.Name = "gbLayout"
        Me.gbLayout.Size = New System.Drawing.Size(143, 233)
        Me.gbLayout.TabIndex = 153
        Me.gbLayout.TabStop = False
        Me.gbLayout.Text = "Layout"
        '
        'lbOutput
        '
        Me.lbOutput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lbOutput.FormattingEnabled = True
        Me.lbOutput.Location = New System.Drawing.Point(9, 11)
        Me.lbOutput.Name = "lbOutput"
        Me.lbOutput.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbOutput.Size = New System.Drawing.Size(128, 212)
        Me.lbOutput.TabIndex = 153
        '
        'gbAnalysis
        '
        Me.gbAnalysis.Controls.Add(Me.cbAnalysisType)
        Me.gbAnalysis.Location = New System.Drawing.Point(619, 285)
        Me.gbAnalysis.Name = "gbAnalysis"
        Me.gbAnalysis.Size = New System.Drawing.Size(136, 49)
        Me.gbAnalysis.TabIndex = 151
        Me.gbAnalysis.TabStop = False
        Me.gbAnalysis.Text = "Analysis Function"
        '
        'cbAnalysisType
        '
        Me.cbAnalysisType.FormattingEnabled = True
        Me.cbAnalysisType.Location = New System.Drawing.Point(0, 19)
        Me.cbAnalysisType.Name = "cbAnalysisType"
        Me.cbAnalysisType.Size = New System.Drawing.Size(136, 21)
        Me.cbAnalysisType.TabIndex = 150
        '
        'bbnExpandFiles
        '
        Me.bbnExpandFiles.Location = New System.Drawing.Point(3, 188)
        Me.bbnExpandFiles.Name = "bbnExpandFiles"
        Me.bbnExpandFiles.Size = New System.Drawing.Size(72, 27)
        Me.bbnExpandFiles.TabIndex = 149
        Me.bbnExpandFiles.Text = "Set Files"
        Me.bbnExpandFiles.UseVisualStyleBackColor = True
        '
        'bbnExpandAll
        '
        Me.bbnExpandAll.Location = New System.Drawing.Point(3, 221)
        Me.bbnExpandAll.Name = "bbnExpandAll"
        Me.bbnExpandAll.Size = New System.Drawing.Size(72, 27)
        Me.bbnExpandAll.TabIndex = 150
        Me.bbnExpandAll.Text = "Set All"
        Me.bbnExpandAll.UseVisualStyleBackColor = True
        '
        'bbnFirst
        '
        Me.bbnFirst.Location = New System.Drawing.Point(756, 163)
        Me.bbnFirst.Name = "bbnFirst"
        Me.bbnFirst.Size = New System.Drawing.Size(72, 27)
        Me.bbnFirst.TabIndex = 152
        Me.bbnFirst.Text = "First"
        Me.bbnFirst.UseVisualStyleBackColor = True
        '
        'bbnPrevious
        '
        Me.bbnPrevious.Location = New System.Drawing.Point(756, 196)
        Me.bbnPrevious.Name = "bbnPrevious"
        Me.bbnPrevious.Size = New System.Drawing.Size(72, 27)
        Me.bbnPrevious.TabIndex = 153
        Me.bbnPrevious.Text = "Previous"
        Me.bbnPrevious.UseVisualStyleBackColor = True
        '
        'bbnNext
        '
        Me.bbnNext.Location = New System.Drawing.Point(756, 229)
        Me.bbnNext.Name = "bbnNext"
        Me.bbnNext.Size = New System.Drawing.Size(72, 27)
        Me.bbnNext.TabIndex = 154
        Me.bbnNext.Text = "Next"
        Me.bbnNext.UseVisualStyleBackColor = True
        '
        'bbnLast
        '
        Me.bbnLast.Location = New System.Drawing.Point(756, 265)
        Me.bbnLast.Name = "bbnLast"
        Me.bbnLast.Size = New System.Drawing.Size(72, 27)
        Me.bbnLast.TabIndex = 155
        Me.bbnLast.Text = "Last"
        Me.bbnLast.UseVisualStyleBackColor = True
        '
        'frmEditFFMPeg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(833, 339)
        Me.Controls.Add(Me.bbnLast)
        Me.Controls.Add(Me.bbnNext)
        Me.Controls.Add(Me.bbnPrevious)
        Me.Controls.Add(Me.bbnFirst)
        Me.Controls.Add(Me.bbnExpandFiles)
        Me.Controls.Add(Me.gbAnalysis)
        Me.Controls.Add(Me.bbnExpandAll)
        Me.Controls.Add(Me.gbStream)
        Me.Controls.Add(Me.bbnSaveAs)
        Me.Controls.Add(Me.gbText)
        Me.Controls.Add(Me.bbnTest)
        Me.Controls.Add(Me.bbnCopy)
        Me.Controls.Add(Me.bbnPaste)
        Me.Controls.Add(Me.bbnSave)
        Me.Controls.Add(Me.bbnCancel)
        Me.Name = "frmEditFFMPeg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Form1"
        Me.gbText.ResumeLayout(False)
        Me.gbText.PerformLayout()
        Me.gbSelectTypes.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.gbStream.ResumeLayout(False)
        Me.gbLayout.ResumeLayout(False)
        Me.gbAnalysis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbText As System.Windows.Forms.GroupBox
    Friend WithEvents txtScript As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents edtDesc As System.Windows.Forms.TextBox
    Friend WithEvents bbnPaste As System.Windows.Forms.Button
    Friend WithEvents bbnCopy As System.Windows.Forms.Button
    Friend WithEvents bbnTest As System.Windows.Forms.Button
    Friend WithEvents bbnSave As System.Windows.Forms.Button
    Friend WithEvents bbnCancel As System.Windows.Forms.Button
    Friend WithEvents gbSelectTypes As System.Windows.Forms.GroupBox
    Friend WithEvents bbnINsert As System.Windows.Forms.Button
    Friend WithEvents lbSelectTypes As System.Windows.Forms.ListBox
    Friend WithEvents bbnSaveAs As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents gbStream As System.Windows.Forms.GroupBox
    Friend WithEvents gbAnalysis As System.Windows.Forms.GroupBox
    Friend WithEvents cbAnalysisType As System.Windows.Forms.ComboBox
    Friend WithEvents bbnExpandFiles As System.Windows.Forms.Button
    Friend WithEvents bbnExpandAll As System.Windows.Forms.Button
    Friend WithEvents gbLayout As System.Windows.Forms.GroupBox
    Friend WithEvents lbOutput As System.Windows.Forms.ListBox
    Friend WithEvents lbFunctions As System.Windows.Forms.ListBox
    Friend WithEvents bbnFirst As System.Windows.Forms.Button
    Friend WithEvents bbnPrevious As System.Windows.Forms.Button
    Friend WithEvents bbnNext As System.Windows.Forms.Button
    Friend WithEvents bbnLast As System.Windows.Forms.Button
End Class
