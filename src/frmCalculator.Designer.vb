<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculator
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
        Me.lbl_Value = New System.Windows.Forms.Label
        Me.txt_Number = New System.Windows.Forms.TextBox
        Me.btn_Equal = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbl_Value
        '
        Me.lbl_Value.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Value.Name = "lbl_Value"
        Me.lbl_Value.Size = New System.Drawing.Size(160, 20)
        Me.lbl_Value.TabIndex = 2
        Me.lbl_Value.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Number
        '
        Me.txt_Number.Location = New System.Drawing.Point(12, 32)
        Me.txt_Number.Name = "txt_Number"
        Me.txt_Number.Size = New System.Drawing.Size(160, 20)
        Me.txt_Number.TabIndex = 0
        Me.txt_Number.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_Equal
        '
        Me.btn_Equal.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_Equal.Location = New System.Drawing.Point(12, 60)
        Me.btn_Equal.Name = "btn_Equal"
        Me.btn_Equal.Size = New System.Drawing.Size(75, 23)
        Me.btn_Equal.TabIndex = 1
        Me.btn_Equal.Text = "="
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(97, 60)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "Esc"
        '
        'frmCalculator
        '
        Me.AcceptButton = Me.btn_Equal
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(184, 95)
        Me.Controls.Add(Me.lbl_Value)
        Me.Controls.Add(Me.txt_Number)
        Me.Controls.Add(Me.btn_Equal)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalculator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calculator"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Value As System.Windows.Forms.Label
    Friend WithEvents txt_Number As System.Windows.Forms.TextBox
    Friend WithEvents btn_Equal As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button

End Class
