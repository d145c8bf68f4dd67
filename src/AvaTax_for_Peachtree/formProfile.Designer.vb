Namespace AvaTax_for_Peachtree
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formProfile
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
        Me.lblAdapter = New System.Windows.Forms.Label()
        Me.textAdapter = New System.Windows.Forms.Label()
        Me.textClient = New System.Windows.Forms.Label()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.textMachine = New System.Windows.Forms.Label()
        Me.lblMachine = New System.Windows.Forms.Label()
        Me.textName = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblAdapter
        '
        Me.lblAdapter.AutoSize = True
        Me.lblAdapter.Location = New System.Drawing.Point(45, 25)
        Me.lblAdapter.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAdapter.Name = "lblAdapter"
        Me.lblAdapter.Size = New System.Drawing.Size(47, 13)
        Me.lblAdapter.TabIndex = 0
        Me.lblAdapter.Text = "Adapter:"
        '
        'textAdapter
        '
        Me.textAdapter.AutoSize = True
        Me.textAdapter.Location = New System.Drawing.Point(144, 25)
        Me.textAdapter.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.textAdapter.Name = "textAdapter"
        Me.textAdapter.Size = New System.Drawing.Size(144, 13)
        Me.textAdapter.TabIndex = 1
        Me.textAdapter.Text = "Name and version of adapter"
        '
        'textClient
        '
        Me.textClient.AutoSize = True
        Me.textClient.Location = New System.Drawing.Point(144, 62)
        Me.textClient.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.textClient.Name = "textClient"
        Me.textClient.Size = New System.Drawing.Size(174, 13)
        Me.textClient.TabIndex = 3
        Me.textClient.Text = "Client application name and version"
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.Location = New System.Drawing.Point(45, 62)
        Me.lblClient.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(36, 13)
        Me.lblClient.TabIndex = 2
        Me.lblClient.Text = "Client:"
        '
        'textMachine
        '
        Me.textMachine.AutoSize = True
        Me.textMachine.Location = New System.Drawing.Point(144, 98)
        Me.textMachine.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.textMachine.Name = "textMachine"
        Me.textMachine.Size = New System.Drawing.Size(180, 13)
        Me.textMachine.TabIndex = 5
        Me.textMachine.Text = "NetBIOS name of the local computer"
        '
        'lblMachine
        '
        Me.lblMachine.AutoSize = True
        Me.lblMachine.Location = New System.Drawing.Point(45, 98)
        Me.lblMachine.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMachine.Name = "lblMachine"
        Me.lblMachine.Size = New System.Drawing.Size(51, 13)
        Me.lblMachine.TabIndex = 4
        Me.lblMachine.Text = "Machine:"
        '
        'textName
        '
        Me.textName.AutoSize = True
        Me.textName.Location = New System.Drawing.Point(144, 135)
        Me.textName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.textName.Name = "textName"
        Me.textName.Size = New System.Drawing.Size(144, 13)
        Me.textName.TabIndex = 7
        Me.textName.Text = "Reference to a named profile"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(45, 135)
        Me.lblName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 6
        Me.lblName.Text = "Name:"
        '
        'formProfile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(699, 208)
        Me.Controls.Add(Me.textName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.textMachine)
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.textClient)
        Me.Controls.Add(Me.lblClient)
        Me.Controls.Add(Me.textAdapter)
        Me.Controls.Add(Me.lblAdapter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "formProfile"
        Me.Text = "Profile"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAdapter As System.Windows.Forms.Label
    Friend WithEvents textAdapter As System.Windows.Forms.Label
    Friend WithEvents textClient As System.Windows.Forms.Label
    Friend WithEvents lblClient As System.Windows.Forms.Label
    Friend WithEvents textMachine As System.Windows.Forms.Label
    Friend WithEvents lblMachine As System.Windows.Forms.Label
    Friend WithEvents textName As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
End Class
End Namespace
