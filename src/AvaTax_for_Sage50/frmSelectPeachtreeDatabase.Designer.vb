Namespace AvaTax_for_Sage50
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectPeachtreeDatabase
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
        Me.lvPreviousCompanies = New System.Windows.Forms.ListView()
        Me.Company = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Path = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Version = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAdditionalCompanies = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblPrevious = New System.Windows.Forms.Label()
        Me.lblAdditional = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvPreviousCompanies
        '
        Me.lvPreviousCompanies.AllowColumnReorder = True
        Me.lvPreviousCompanies.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Company, Me.Path, Me.Version})
        Me.lvPreviousCompanies.FullRowSelect = True
        Me.lvPreviousCompanies.Location = New System.Drawing.Point(4, 25)
        Me.lvPreviousCompanies.MultiSelect = False
        Me.lvPreviousCompanies.Name = "lvPreviousCompanies"
        Me.lvPreviousCompanies.Size = New System.Drawing.Size(785, 263)
        Me.lvPreviousCompanies.TabIndex = 3
        Me.lvPreviousCompanies.UseCompatibleStateImageBehavior = False
        Me.lvPreviousCompanies.View = System.Windows.Forms.View.Details
        '
        'Company
        '
        Me.Company.Width = 276
        '
        'Path
        '
        Me.Path.Width = 352
        '
        'Version
        '
        Me.Version.Width = 188
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Peachtree Companies Found:"
        '
        'btnAdditionalCompanies
        '
        Me.btnAdditionalCompanies.Location = New System.Drawing.Point(12, 331)
        Me.btnAdditionalCompanies.Name = "btnAdditionalCompanies"
        Me.btnAdditionalCompanies.Size = New System.Drawing.Size(198, 23)
        Me.btnAdditionalCompanies.TabIndex = 5
        Me.btnAdditionalCompanies.Text = "Search for Additional Companies"
        Me.btnAdditionalCompanies.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 364)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'lblPrevious
        '
        Me.lblPrevious.AutoSize = True
        Me.lblPrevious.BackColor = System.Drawing.Color.White
        Me.lblPrevious.Location = New System.Drawing.Point(227, 302)
        Me.lblPrevious.Name = "lblPrevious"
        Me.lblPrevious.Size = New System.Drawing.Size(187, 13)
        Me.lblPrevious.TabIndex = 8
        Me.lblPrevious.Text = "Previously Opened Companies Found:"
        '
        'lblAdditional
        '
        Me.lblAdditional.AutoSize = True
        Me.lblAdditional.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAdditional.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblAdditional.Location = New System.Drawing.Point(227, 336)
        Me.lblAdditional.Name = "lblAdditional"
        Me.lblAdditional.Size = New System.Drawing.Size(144, 13)
        Me.lblAdditional.TabIndex = 9
        Me.lblAdditional.Text = "Additional Companies Found:"
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(545, 331)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(109, 23)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Text = "OK"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(671, 331)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(109, 23)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FormSelectPeachtreeDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 386)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lblAdditional)
        Me.Controls.Add(Me.lblPrevious)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnAdditionalCompanies)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lvPreviousCompanies)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FormSelectPeachtreeDatabase"
        Me.Text = "Select Sage 50 Company"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvPreviousCompanies As System.Windows.Forms.ListView
    Friend WithEvents Company As System.Windows.Forms.ColumnHeader
    Friend WithEvents Path As System.Windows.Forms.ColumnHeader
    Friend WithEvents Version As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAdditionalCompanies As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblPrevious As System.Windows.Forms.Label
    Friend WithEvents lblAdditional As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
End Namespace
