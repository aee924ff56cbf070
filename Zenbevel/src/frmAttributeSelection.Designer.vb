<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttributeSelection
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
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.chkGender = New System.Windows.Forms.CheckBox()
        Me.chkLifeType = New System.Windows.Forms.CheckBox()
        Me.chkCalSeason = New System.Windows.Forms.CheckBox()
        Me.chkValueAddition = New System.Windows.Forms.CheckBox()
        Me.chkSubCategory = New System.Windows.Forms.CheckBox()
        Me.chkCategory = New System.Windows.Forms.CheckBox()
        Me.chkProductGroup = New System.Windows.Forms.CheckBox()
        Me.chkAgeGroup = New System.Windows.Forms.CheckBox()
        Me.chkPackagingCode = New System.Windows.Forms.CheckBox()
        Me.chkPurchaseType = New System.Windows.Forms.CheckBox()
        Me.chkManufactureType = New System.Windows.Forms.CheckBox()
        Me.chkAcquireType = New System.Windows.Forms.CheckBox()
        Me.chkCostType = New System.Windows.Forms.CheckBox()
        Me.chkLineItem = New System.Windows.Forms.CheckBox()
        Me.chkSupplier = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(231, 214)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Ok"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(135, 214)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(75, 23)
        Me.btnReset.TabIndex = 1
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'chkGender
        '
        Me.chkGender.Location = New System.Drawing.Point(196, 99)
        Me.chkGender.Name = "chkGender"
        Me.chkGender.Size = New System.Drawing.Size(103, 17)
        Me.chkGender.TabIndex = 2
        Me.chkGender.Tag = "Gender"
        Me.chkGender.Text = "Gender"
        Me.chkGender.UseVisualStyleBackColor = True
        '
        'chkLifeType
        '
        Me.chkLifeType.Location = New System.Drawing.Point(29, 137)
        Me.chkLifeType.Name = "chkLifeType"
        Me.chkLifeType.Size = New System.Drawing.Size(160, 17)
        Me.chkLifeType.TabIndex = 3
        Me.chkLifeType.Tag = "Life Type"
        Me.chkLifeType.Text = "Life Type"
        Me.chkLifeType.UseVisualStyleBackColor = True
        '
        'chkCalSeason
        '
        Me.chkCalSeason.Location = New System.Drawing.Point(28, 99)
        Me.chkCalSeason.Name = "chkCalSeason"
        Me.chkCalSeason.Size = New System.Drawing.Size(160, 17)
        Me.chkCalSeason.TabIndex = 4
        Me.chkCalSeason.Tag = "Calender Season"
        Me.chkCalSeason.Text = "Calender Season"
        Me.chkCalSeason.UseVisualStyleBackColor = True
        '
        'chkValueAddition
        '
        Me.chkValueAddition.Location = New System.Drawing.Point(329, 99)
        Me.chkValueAddition.Name = "chkValueAddition"
        Me.chkValueAddition.Size = New System.Drawing.Size(114, 17)
        Me.chkValueAddition.TabIndex = 7
        Me.chkValueAddition.Tag = "Value Addition"
        Me.chkValueAddition.Text = "Value Addition"
        Me.chkValueAddition.UseVisualStyleBackColor = True
        '
        'chkSubCategory
        '
        Me.chkSubCategory.Location = New System.Drawing.Point(329, 25)
        Me.chkSubCategory.Name = "chkSubCategory"
        Me.chkSubCategory.Size = New System.Drawing.Size(110, 17)
        Me.chkSubCategory.TabIndex = 6
        Me.chkSubCategory.Tag = "Sub Category"
        Me.chkSubCategory.Text = "Sub Category"
        Me.chkSubCategory.UseVisualStyleBackColor = True
        '
        'chkCategory
        '
        Me.chkCategory.Location = New System.Drawing.Point(196, 25)
        Me.chkCategory.Name = "chkCategory"
        Me.chkCategory.Size = New System.Drawing.Size(110, 17)
        Me.chkCategory.TabIndex = 5
        Me.chkCategory.Tag = "Category"
        Me.chkCategory.Text = "Category"
        Me.chkCategory.UseVisualStyleBackColor = True
        '
        'chkProductGroup
        '
        Me.chkProductGroup.Location = New System.Drawing.Point(28, 61)
        Me.chkProductGroup.Name = "chkProductGroup"
        Me.chkProductGroup.Size = New System.Drawing.Size(148, 17)
        Me.chkProductGroup.TabIndex = 10
        Me.chkProductGroup.Tag = "Product Group"
        Me.chkProductGroup.Text = "Product Group"
        Me.chkProductGroup.UseVisualStyleBackColor = True
        '
        'chkAgeGroup
        '
        Me.chkAgeGroup.Location = New System.Drawing.Point(196, 61)
        Me.chkAgeGroup.Name = "chkAgeGroup"
        Me.chkAgeGroup.Size = New System.Drawing.Size(119, 17)
        Me.chkAgeGroup.TabIndex = 9
        Me.chkAgeGroup.Tag = "Age Group"
        Me.chkAgeGroup.Text = "Age Group"
        Me.chkAgeGroup.UseVisualStyleBackColor = True
        '
        'chkPackagingCode
        '
        Me.chkPackagingCode.Location = New System.Drawing.Point(330, 61)
        Me.chkPackagingCode.Name = "chkPackagingCode"
        Me.chkPackagingCode.Size = New System.Drawing.Size(125, 17)
        Me.chkPackagingCode.TabIndex = 8
        Me.chkPackagingCode.Tag = "Packaging Code"
        Me.chkPackagingCode.Text = "Packaging Code"
        Me.chkPackagingCode.UseVisualStyleBackColor = True
        '
        'chkPurchaseType
        '
        Me.chkPurchaseType.Location = New System.Drawing.Point(331, 137)
        Me.chkPurchaseType.Name = "chkPurchaseType"
        Me.chkPurchaseType.Size = New System.Drawing.Size(118, 17)
        Me.chkPurchaseType.TabIndex = 13
        Me.chkPurchaseType.Tag = "Purchase Type"
        Me.chkPurchaseType.Text = "Purchase Type"
        Me.chkPurchaseType.UseVisualStyleBackColor = True
        '
        'chkManufactureType
        '
        Me.chkManufactureType.Location = New System.Drawing.Point(29, 170)
        Me.chkManufactureType.Name = "chkManufactureType"
        Me.chkManufactureType.Size = New System.Drawing.Size(148, 17)
        Me.chkManufactureType.TabIndex = 12
        Me.chkManufactureType.Tag = "Manufacture Type"
        Me.chkManufactureType.Text = "Manufacture Type"
        Me.chkManufactureType.UseVisualStyleBackColor = True
        '
        'chkAcquireType
        '
        Me.chkAcquireType.Location = New System.Drawing.Point(197, 137)
        Me.chkAcquireType.Name = "chkAcquireType"
        Me.chkAcquireType.Size = New System.Drawing.Size(131, 17)
        Me.chkAcquireType.TabIndex = 11
        Me.chkAcquireType.Tag = "Acquire Type"
        Me.chkAcquireType.Text = "Acquire Type"
        Me.chkAcquireType.UseVisualStyleBackColor = True
        '
        'chkCostType
        '
        Me.chkCostType.Location = New System.Drawing.Point(197, 170)
        Me.chkCostType.Name = "chkCostType"
        Me.chkCostType.Size = New System.Drawing.Size(116, 17)
        Me.chkCostType.TabIndex = 14
        Me.chkCostType.Tag = "Cost Type"
        Me.chkCostType.Text = "Cost Type"
        Me.chkCostType.UseVisualStyleBackColor = True
        '
        'chkLineItem
        '
        Me.chkLineItem.Location = New System.Drawing.Point(29, 25)
        Me.chkLineItem.Name = "chkLineItem"
        Me.chkLineItem.Size = New System.Drawing.Size(122, 17)
        Me.chkLineItem.TabIndex = 15
        Me.chkLineItem.Tag = "Line Item"
        Me.chkLineItem.Text = "Line Item"
        Me.chkLineItem.UseVisualStyleBackColor = True
        '
        'chkSupplier
        '
        Me.chkSupplier.AutoSize = True
        Me.chkSupplier.Location = New System.Drawing.Point(331, 170)
        Me.chkSupplier.Name = "chkSupplier"
        Me.chkSupplier.Size = New System.Drawing.Size(64, 17)
        Me.chkSupplier.TabIndex = 16
        Me.chkSupplier.Tag = "Supplier"
        Me.chkSupplier.Text = "Supplier"
        Me.chkSupplier.UseVisualStyleBackColor = True
        '
        'frmAttributeSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 261)
        Me.Controls.Add(Me.chkSupplier)
        Me.Controls.Add(Me.chkLineItem)
        Me.Controls.Add(Me.chkCostType)
        Me.Controls.Add(Me.chkPurchaseType)
        Me.Controls.Add(Me.chkManufactureType)
        Me.Controls.Add(Me.chkAcquireType)
        Me.Controls.Add(Me.chkProductGroup)
        Me.Controls.Add(Me.chkAgeGroup)
        Me.Controls.Add(Me.chkPackagingCode)
        Me.Controls.Add(Me.chkValueAddition)
        Me.Controls.Add(Me.chkSubCategory)
        Me.Controls.Add(Me.chkCategory)
        Me.Controls.Add(Me.chkCalSeason)
        Me.Controls.Add(Me.chkLifeType)
        Me.Controls.Add(Me.chkGender)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAttributeSelection"
        Me.Text = "Attribute Selection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents chkGender As System.Windows.Forms.CheckBox
    Friend WithEvents chkLifeType As System.Windows.Forms.CheckBox
    Friend WithEvents chkCalSeason As System.Windows.Forms.CheckBox
    Friend WithEvents chkValueAddition As System.Windows.Forms.CheckBox
    Friend WithEvents chkSubCategory As System.Windows.Forms.CheckBox
    Friend WithEvents chkCategory As System.Windows.Forms.CheckBox
    Friend WithEvents chkProductGroup As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgeGroup As System.Windows.Forms.CheckBox
    Friend WithEvents chkPackagingCode As System.Windows.Forms.CheckBox
    Friend WithEvents chkPurchaseType As System.Windows.Forms.CheckBox
    Friend WithEvents chkManufactureType As System.Windows.Forms.CheckBox
    Friend WithEvents chkAcquireType As System.Windows.Forms.CheckBox
    Friend WithEvents chkCostType As System.Windows.Forms.CheckBox
    Friend WithEvents chkLineItem As System.Windows.Forms.CheckBox
    Friend WithEvents chkSupplier As System.Windows.Forms.CheckBox
End Class
