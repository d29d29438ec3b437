<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.grpColours = New System.Windows.Forms.GroupBox
        Me.btnCCross = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCOSColour = New System.Windows.Forms.Button
        Me.btnGridColour = New System.Windows.Forms.Button
        Me.chkCCross = New System.Windows.Forms.CheckBox
        Me.chkRndCol = New System.Windows.Forms.CheckBox
        Me.chkAutoUpdate = New System.Windows.Forms.CheckBox
        Me.txtUpdateURL = New System.Windows.Forms.TextBox
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.grpColours.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpColours
        '
        Me.grpColours.Controls.Add(Me.btnCCross)
        Me.grpColours.Controls.Add(Me.Label3)
        Me.grpColours.Controls.Add(Me.Label2)
        Me.grpColours.Controls.Add(Me.Label1)
        Me.grpColours.Controls.Add(Me.btnCOSColour)
        Me.grpColours.Controls.Add(Me.btnGridColour)
        resources.ApplyResources(Me.grpColours, "grpColours")
        Me.grpColours.Name = "grpColours"
        Me.grpColours.TabStop = False
        '
        'btnCCross
        '
        resources.ApplyResources(Me.btnCCross, "btnCCross")
        Me.btnCCross.Name = "btnCCross"
        Me.btnCCross.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnCOSColour
        '
        resources.ApplyResources(Me.btnCOSColour, "btnCOSColour")
        Me.btnCOSColour.Name = "btnCOSColour"
        Me.btnCOSColour.UseVisualStyleBackColor = True
        '
        'btnGridColour
        '
        resources.ApplyResources(Me.btnGridColour, "btnGridColour")
        Me.btnGridColour.Name = "btnGridColour"
        Me.btnGridColour.UseVisualStyleBackColor = True
        '
        'chkCCross
        '
        resources.ApplyResources(Me.chkCCross, "chkCCross")
        Me.chkCCross.Name = "chkCCross"
        Me.chkCCross.UseVisualStyleBackColor = True
        '
        'chkRndCol
        '
        resources.ApplyResources(Me.chkRndCol, "chkRndCol")
        Me.chkRndCol.Name = "chkRndCol"
        Me.chkRndCol.UseVisualStyleBackColor = True
        '
        'chkAutoUpdate
        '
        resources.ApplyResources(Me.chkAutoUpdate, "chkAutoUpdate")
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.UseVisualStyleBackColor = True
        '
        'txtUpdateURL
        '
        resources.ApplyResources(Me.txtUpdateURL, "txtUpdateURL")
        Me.txtUpdateURL.Name = "txtUpdateURL"
        '
        'btnReset
        '
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.Name = "btnReset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AcceptButton = Me.btnClose
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.txtUpdateURL)
        Me.Controls.Add(Me.chkAutoUpdate)
        Me.Controls.Add(Me.chkRndCol)
        Me.Controls.Add(Me.chkCCross)
        Me.Controls.Add(Me.grpColours)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.grpColours.ResumeLayout(False)
        Me.grpColours.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpColours As System.Windows.Forms.GroupBox
    Friend WithEvents chkCCross As System.Windows.Forms.CheckBox
    Friend WithEvents chkRndCol As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents txtUpdateURL As System.Windows.Forms.TextBox
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnGridColour As System.Windows.Forms.Button
    Friend WithEvents btnCOSColour As System.Windows.Forms.Button
    Friend WithEvents btnCCross As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
