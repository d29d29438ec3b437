<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSets
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSets))
        Me.lstSets = New System.Windows.Forms.ListBox
        Me.grpProperties = New System.Windows.Forms.GroupBox
        Me.txtString = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.cboBaseSet = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtExcluded = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtValueRange = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.grpProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstSets
        '
        Me.lstSets.AccessibleDescription = Nothing
        Me.lstSets.AccessibleName = Nothing
        resources.ApplyResources(Me.lstSets, "lstSets")
        Me.lstSets.BackgroundImage = Nothing
        Me.lstSets.Font = Nothing
        Me.lstSets.FormattingEnabled = True
        Me.lstSets.Name = "lstSets"
        '
        'grpProperties
        '
        Me.grpProperties.AccessibleDescription = Nothing
        Me.grpProperties.AccessibleName = Nothing
        resources.ApplyResources(Me.grpProperties, "grpProperties")
        Me.grpProperties.BackgroundImage = Nothing
        Me.grpProperties.Controls.Add(Me.txtString)
        Me.grpProperties.Controls.Add(Me.Label5)
        Me.grpProperties.Controls.Add(Me.txtName)
        Me.grpProperties.Controls.Add(Me.cboBaseSet)
        Me.grpProperties.Controls.Add(Me.Label4)
        Me.grpProperties.Controls.Add(Me.Label3)
        Me.grpProperties.Controls.Add(Me.txtExcluded)
        Me.grpProperties.Controls.Add(Me.Label2)
        Me.grpProperties.Controls.Add(Me.txtValueRange)
        Me.grpProperties.Controls.Add(Me.Label1)
        Me.grpProperties.Font = Nothing
        Me.grpProperties.Name = "grpProperties"
        Me.grpProperties.TabStop = False
        '
        'txtString
        '
        Me.txtString.AccessibleDescription = Nothing
        Me.txtString.AccessibleName = Nothing
        resources.ApplyResources(Me.txtString, "txtString")
        Me.txtString.BackgroundImage = Nothing
        Me.txtString.Name = "txtString"
        '
        'Label5
        '
        Me.Label5.AccessibleDescription = Nothing
        Me.Label5.AccessibleName = Nothing
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Font = Nothing
        Me.Label5.Name = "Label5"
        '
        'txtName
        '
        Me.txtName.AccessibleDescription = Nothing
        Me.txtName.AccessibleName = Nothing
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.BackgroundImage = Nothing
        Me.txtName.Font = Nothing
        Me.txtName.Name = "txtName"
        '
        'cboBaseSet
        '
        Me.cboBaseSet.AccessibleDescription = Nothing
        Me.cboBaseSet.AccessibleName = Nothing
        resources.ApplyResources(Me.cboBaseSet, "cboBaseSet")
        Me.cboBaseSet.BackgroundImage = Nothing
        Me.cboBaseSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseSet.Font = Nothing
        Me.cboBaseSet.FormattingEnabled = True
        Me.cboBaseSet.Items.AddRange(New Object() {resources.GetString("cboBaseSet.Items"), resources.GetString("cboBaseSet.Items1"), resources.GetString("cboBaseSet.Items2")})
        Me.cboBaseSet.Name = "cboBaseSet"
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = Nothing
        Me.Label4.AccessibleName = Nothing
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Font = Nothing
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.Name = "Label3"
        '
        'txtExcluded
        '
        Me.txtExcluded.AccessibleDescription = Nothing
        Me.txtExcluded.AccessibleName = Nothing
        resources.ApplyResources(Me.txtExcluded, "txtExcluded")
        Me.txtExcluded.BackgroundImage = Nothing
        Me.txtExcluded.Name = "txtExcluded"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.Name = "Label2"
        '
        'txtValueRange
        '
        Me.txtValueRange.AccessibleDescription = Nothing
        Me.txtValueRange.AccessibleName = Nothing
        resources.ApplyResources(Me.txtValueRange, "txtValueRange")
        Me.txtValueRange.BackgroundImage = Nothing
        Me.txtValueRange.Name = "txtValueRange"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'btnAdd
        '
        Me.btnAdd.AccessibleDescription = Nothing
        Me.btnAdd.AccessibleName = Nothing
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.BackgroundImage = Nothing
        Me.btnAdd.Font = Nothing
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.AccessibleDescription = Nothing
        Me.btnRemove.AccessibleName = Nothing
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.BackgroundImage = Nothing
        Me.btnRemove.Font = Nothing
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.AccessibleDescription = Nothing
        Me.btnClose.AccessibleName = Nothing
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.BackgroundImage = Nothing
        Me.btnClose.Font = Nothing
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmSets
        '
        Me.AcceptButton = Me.btnClose
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.grpProperties)
        Me.Controls.Add(Me.lstSets)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.Name = "frmSets"
        Me.ShowIcon = False
        Me.grpProperties.ResumeLayout(False)
        Me.grpProperties.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstSets As System.Windows.Forms.ListBox
    Friend WithEvents grpProperties As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtValueRange As System.Windows.Forms.TextBox
    Friend WithEvents txtExcluded As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cboBaseSet As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtString As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
