<Global.Microsoft.InteropFormTools.InteropForm()> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PartsOrdering
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PartsOrdering))
        Me.btnFisierCSV = New System.Windows.Forms.Button
        Me.cmdInchide = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.opt3K = New System.Windows.Forms.RadioButton
        Me.opt2K = New System.Windows.Forms.RadioButton
        Me.opt1K = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lnkRaiseEvent = New System.Windows.Forms.LinkLabel
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnFisierCSV
        '
        resources.ApplyResources(Me.btnFisierCSV, "btnFisierCSV")
        Me.btnFisierCSV.Name = "btnFisierCSV"
        Me.btnFisierCSV.UseVisualStyleBackColor = True
        '
        'cmdInchide
        '
        resources.ApplyResources(Me.cmdInchide, "cmdInchide")
        Me.cmdInchide.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInchide.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInchide.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdInchide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInchide.Name = "cmdInchide"
        Me.cmdInchide.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.opt3K)
        Me.GroupBox1.Controls.Add(Me.opt2K)
        Me.GroupBox1.Controls.Add(Me.opt1K)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'opt3K
        '
        resources.ApplyResources(Me.opt3K, "opt3K")
        Me.opt3K.Checked = True
        Me.opt3K.Name = "opt3K"
        Me.opt3K.TabStop = True
        Me.opt3K.UseVisualStyleBackColor = True
        '
        'opt2K
        '
        resources.ApplyResources(Me.opt2K, "opt2K")
        Me.opt2K.Name = "opt2K"
        Me.opt2K.UseVisualStyleBackColor = True
        '
        'opt1K
        '
        resources.ApplyResources(Me.opt1K, "opt1K")
        Me.opt1K.Name = "opt1K"
        Me.opt1K.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lnkRaiseEvent
        '
        resources.ApplyResources(Me.lnkRaiseEvent, "lnkRaiseEvent")
        Me.lnkRaiseEvent.Name = "lnkRaiseEvent"
        '
        'PartsOrdering
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = False
        Me.Controls.Add(Me.lnkRaiseEvent)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdInchide)
        Me.Controls.Add(Me.btnFisierCSV)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PartsOrdering"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnFisierCSV As System.Windows.Forms.Button
    Public WithEvents cmdInchide As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents opt3K As System.Windows.Forms.RadioButton
    Friend WithEvents opt2K As System.Windows.Forms.RadioButton
    Friend WithEvents opt1K As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkRaiseEvent As System.Windows.Forms.LinkLabel
End Class
