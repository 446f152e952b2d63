<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formLog
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btClose = New System.Windows.Forms.Button()
        Me.editLog = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.Location = New System.Drawing.Point(532, 232)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(104, 23)
        Me.btClose.TabIndex = 0
        Me.btClose.Text = "Close log window"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'editLog
        '
        Me.editLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.editLog.Location = New System.Drawing.Point(12, 11)
        Me.editLog.Multiline = True
        Me.editLog.Name = "editLog"
        Me.editLog.ReadOnly = True
        Me.editLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.editLog.Size = New System.Drawing.Size(624, 215)
        Me.editLog.TabIndex = 1
        '
        'formLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(648, 267)
        Me.Controls.Add(Me.editLog)
        Me.Controls.Add(Me.btClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "formLog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Progress log"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents editLog As System.Windows.Forms.TextBox
End Class
