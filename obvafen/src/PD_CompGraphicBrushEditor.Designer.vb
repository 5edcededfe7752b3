Partial Class PD_CompGraphicBrushEditor
    Inherits obvafen.PD_CompBasePropEditor

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents TextBox_Vendor As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Type As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Desc As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Name As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Browser_Label As System.Windows.Forms.Label
    Friend WithEvents Label_Desc As System.Windows.Forms.Label
    Friend WithEvents Label_Value As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents RadioButton_LinearGradient As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox_GradientColorMax As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_Hatch As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Solid As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Texture As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox_GradientHeight As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_GradientWidth As System.Windows.Forms.TextBox
    Friend WithEvents PLACEHOLDER As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox_GradientY As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox_HatchStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Browser_ColorMin As System.Windows.Forms.Button
    Friend WithEvents Browser_ColorMax As System.Windows.Forms.Button
    Friend WithEvents ComboBox_GradientMode As System.Windows.Forms.ComboBox
    Friend WithEvents Browser_HatchColor As System.Windows.Forms.Button
    Friend WithEvents TextBox_HatchColor As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_GradientX As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Browser_SolidColor As System.Windows.Forms.Button
    Friend WithEvents TextBox_SolidColor As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Browser_TextureImage As System.Windows.Forms.Button
    Friend WithEvents TextBox_BrushStyle As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox_BrushStyle As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox_Service As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Panel_Preview As System.Windows.Forms.Panel
    Friend WithEvents Label_TextureImage As System.Windows.Forms.Label
    Friend WithEvents TextBox_GradientColorMin As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Panel = New System.Windows.Forms.Panel
        Me.ComboBox_Service = New System.Windows.Forms.ComboBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Panel_Preview = New System.Windows.Forms.Panel
        Me.PLACEHOLDER = New System.Windows.Forms.Label
        Me.TextBox_BrushStyle = New System.Windows.Forms.TextBox
        Me.GroupBox_BrushStyle = New System.Windows.Forms.GroupBox
        Me.Label_TextureImage = New System.Windows.Forms.Label
        Me.Browser_TextureImage = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Browser_SolidColor = New System.Windows.Forms.Button
        Me.TextBox_SolidColor = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Browser_HatchColor = New System.Windows.Forms.Button
        Me.TextBox_HatchColor = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ComboBox_GradientMode = New System.Windows.Forms.ComboBox
        Me.Browser_ColorMax = New System.Windows.Forms.Button
        Me.Browser_ColorMin = New System.Windows.Forms.Button
        Me.ComboBox_HatchStyle = New System.Windows.Forms.ComboBox
        Me.TextBox_GradientColorMax = New System.Windows.Forms.TextBox
        Me.TextBox_GradientColorMin = New System.Windows.Forms.TextBox
        Me.TextBox_GradientHeight = New System.Windows.Forms.TextBox
        Me.TextBox_GradientWidth = New System.Windows.Forms.TextBox
        Me.TextBox_GradientY = New System.Windows.Forms.TextBox
        Me.TextBox_GradientX = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioButton_Texture = New System.Windows.Forms.RadioButton
        Me.RadioButton_Solid = New System.Windows.Forms.RadioButton
        Me.RadioButton_Hatch = New System.Windows.Forms.RadioButton
        Me.RadioButton_LinearGradient = New System.Windows.Forms.RadioButton
        Me.TextBox_Vendor = New System.Windows.Forms.TextBox
        Me.TextBox_Type = New System.Windows.Forms.TextBox
        Me.TextBox_Desc = New System.Windows.Forms.TextBox
        Me.TextBox_Name = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Browser_Label = New System.Windows.Forms.Label
        Me.Label_Desc = New System.Windows.Forms.Label
        Me.Label_Value = New System.Windows.Forms.Label
        Me.Cancel = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        Me.Panel.SuspendLayout()
        Me.GroupBox_BrushStyle.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.AutoScroll = True
        Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel.Controls.Add(Me.ComboBox_Service)
        Me.Panel.Controls.Add(Me.TextBox5)
        Me.Panel.Controls.Add(Me.Panel_Preview)
        Me.Panel.Controls.Add(Me.PLACEHOLDER)
        Me.Panel.Controls.Add(Me.TextBox_BrushStyle)
        Me.Panel.Controls.Add(Me.GroupBox_BrushStyle)
        Me.Panel.Controls.Add(Me.TextBox_Vendor)
        Me.Panel.Controls.Add(Me.TextBox_Type)
        Me.Panel.Controls.Add(Me.TextBox_Desc)
        Me.Panel.Controls.Add(Me.TextBox_Name)
        Me.Panel.Controls.Add(Me.TextBox4)
        Me.Panel.Controls.Add(Me.TextBox3)
        Me.Panel.Controls.Add(Me.TextBox2)
        Me.Panel.Controls.Add(Me.TextBox1)
        Me.Panel.Controls.Add(Me.Browser_Label)
        Me.Panel.Controls.Add(Me.Label_Desc)
        Me.Panel.Controls.Add(Me.Label_Value)
        Me.Panel.Location = New System.Drawing.Point(18, 8)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(598, 320)
        Me.Panel.TabIndex = 2
        '
        'ComboBox_Service
        '
        Me.ComboBox_Service.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Service.Location = New System.Drawing.Point(248, 111)
        Me.ComboBox_Service.Name = "ComboBox_Service"
        Me.ComboBox_Service.Size = New System.Drawing.Size(288, 21)
        Me.ComboBox_Service.Sorted = True
        Me.ComboBox_Service.TabIndex = 145
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(8, 111)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(232, 20)
        Me.TextBox5.TabIndex = 144
        Me.TextBox5.Text = "Active service"
        '
        'Panel_Preview
        '
        Me.Panel_Preview.Location = New System.Drawing.Point(8, 160)
        Me.Panel_Preview.Name = "Panel_Preview"
        Me.Panel_Preview.Size = New System.Drawing.Size(232, 472)
        Me.Panel_Preview.TabIndex = 143
        '
        'PLACEHOLDER
        '
        Me.PLACEHOLDER.Location = New System.Drawing.Point(24, 614)
        Me.PLACEHOLDER.Name = "PLACEHOLDER"
        Me.PLACEHOLDER.TabIndex = 142
        Me.PLACEHOLDER.Visible = False
        '
        'TextBox_BrushStyle
        '
        Me.TextBox_BrushStyle.Location = New System.Drawing.Point(8, 136)
        Me.TextBox_BrushStyle.Name = "TextBox_BrushStyle"
        Me.TextBox_BrushStyle.ReadOnly = True
        Me.TextBox_BrushStyle.Size = New System.Drawing.Size(232, 20)
        Me.TextBox_BrushStyle.TabIndex = 140
        Me.TextBox_BrushStyle.Text = "Brush Style"
        '
        'GroupBox_BrushStyle
        '
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label_TextureImage)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Browser_TextureImage)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label11)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Browser_SolidColor)
        Me.GroupBox_BrushStyle.Controls.Add(Me.TextBox_SolidColor)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label10)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label9)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Browser_HatchColor)
        Me.GroupBox_BrushStyle.Controls.Add(Me.TextBox_HatchColor)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label8)
        Me.GroupBox_BrushStyle.Controls.Add(Me.ComboBox_GradientMode)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Browser_ColorMax)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Browser_ColorMin)
        Me.GroupBox_BrushStyle.Controls.Add(Me.ComboBox_HatchStyle)
        Me.GroupBox_BrushStyle.Controls.Add(Me.TextBox_GradientColorMax)
        Me.GroupBox_BrushStyle.Controls.Add(Me.TextBox_GradientColorMin)
        Me.GroupBox_BrushStyle.Controls.Add(Me.TextBox_GradientHeight)
        Me.GroupBox_BrushStyle.Controls.Add(Me.TextBox_GradientWidth)
        Me.GroupBox_BrushStyle.Controls.Add(Me.TextBox_GradientY)
        Me.GroupBox_BrushStyle.Controls.Add(Me.TextBox_GradientX)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label7)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label6)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label5)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label4)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label3)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label2)
        Me.GroupBox_BrushStyle.Controls.Add(Me.Label1)
        Me.GroupBox_BrushStyle.Controls.Add(Me.RadioButton_Texture)
        Me.GroupBox_BrushStyle.Controls.Add(Me.RadioButton_Solid)
        Me.GroupBox_BrushStyle.Controls.Add(Me.RadioButton_Hatch)
        Me.GroupBox_BrushStyle.Controls.Add(Me.RadioButton_LinearGradient)
        Me.GroupBox_BrushStyle.Location = New System.Drawing.Point(248, 130)
        Me.GroupBox_BrushStyle.Name = "GroupBox_BrushStyle"
        Me.GroupBox_BrushStyle.Size = New System.Drawing.Size(288, 504)
        Me.GroupBox_BrushStyle.TabIndex = 135
        Me.GroupBox_BrushStyle.TabStop = False
        '
        'Label_TextureImage
        '
        Me.Label_TextureImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_TextureImage.Location = New System.Drawing.Point(136, 471)
        Me.Label_TextureImage.Name = "Label_TextureImage"
        Me.Label_TextureImage.Size = New System.Drawing.Size(114, 20)
        Me.Label_TextureImage.TabIndex = 39
        '
        'Browser_TextureImage
        '
        Me.Browser_TextureImage.Location = New System.Drawing.Point(256, 469)
        Me.Browser_TextureImage.Name = "Browser_TextureImage"
        Me.Browser_TextureImage.Size = New System.Drawing.Size(24, 23)
        Me.Browser_TextureImage.TabIndex = 38
        Me.Browser_TextureImage.Text = "..."
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 469)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(128, 23)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Image:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Browser_SolidColor
        '
        Me.Browser_SolidColor.Location = New System.Drawing.Point(256, 397)
        Me.Browser_SolidColor.Name = "Browser_SolidColor"
        Me.Browser_SolidColor.Size = New System.Drawing.Size(24, 23)
        Me.Browser_SolidColor.TabIndex = 35
        Me.Browser_SolidColor.Text = "..."
        '
        'TextBox_SolidColor
        '
        Me.TextBox_SolidColor.Location = New System.Drawing.Point(136, 398)
        Me.TextBox_SolidColor.Name = "TextBox_SolidColor"
        Me.TextBox_SolidColor.Size = New System.Drawing.Size(114, 20)
        Me.TextBox_SolidColor.TabIndex = 34
        Me.TextBox_SolidColor.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 396)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(128, 23)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Color:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 294)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(128, 23)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Hatch Style:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Browser_HatchColor
        '
        Me.Browser_HatchColor.Location = New System.Drawing.Point(256, 325)
        Me.Browser_HatchColor.Name = "Browser_HatchColor"
        Me.Browser_HatchColor.Size = New System.Drawing.Size(24, 23)
        Me.Browser_HatchColor.TabIndex = 31
        Me.Browser_HatchColor.Text = "..."
        '
        'TextBox_HatchColor
        '
        Me.TextBox_HatchColor.Location = New System.Drawing.Point(136, 326)
        Me.TextBox_HatchColor.Name = "TextBox_HatchColor"
        Me.TextBox_HatchColor.Size = New System.Drawing.Size(114, 20)
        Me.TextBox_HatchColor.TabIndex = 30
        Me.TextBox_HatchColor.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 324)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 23)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Color:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox_GradientMode
        '
        Me.ComboBox_GradientMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_GradientMode.Items.AddRange(New Object() {"BackwardDiagonal", "ForwardDiagonal", "Horizontal", "Vertical"})
        Me.ComboBox_GradientMode.Location = New System.Drawing.Point(136, 226)
        Me.ComboBox_GradientMode.Name = "ComboBox_GradientMode"
        Me.ComboBox_GradientMode.Size = New System.Drawing.Size(144, 21)
        Me.ComboBox_GradientMode.TabIndex = 28
        '
        'Browser_ColorMax
        '
        Me.Browser_ColorMax.Location = New System.Drawing.Point(256, 193)
        Me.Browser_ColorMax.Name = "Browser_ColorMax"
        Me.Browser_ColorMax.Size = New System.Drawing.Size(24, 23)
        Me.Browser_ColorMax.TabIndex = 27
        Me.Browser_ColorMax.Text = "..."
        '
        'Browser_ColorMin
        '
        Me.Browser_ColorMin.Location = New System.Drawing.Point(256, 163)
        Me.Browser_ColorMin.Name = "Browser_ColorMin"
        Me.Browser_ColorMin.Size = New System.Drawing.Size(24, 23)
        Me.Browser_ColorMin.TabIndex = 26
        Me.Browser_ColorMin.Text = "..."
        '
        'ComboBox_HatchStyle
        '
        Me.ComboBox_HatchStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_HatchStyle.Items.AddRange(New Object() {"BackwardDiagonal", "Cross", "DarkDownwardDiagonal", "DarkHorizontal", "DarkUpwardDiagonal", "DarkVertical", "DashedDownwardDiagonal", "DashedHorizontal", "DashedUpwardDiagonal", "DashedVertical", "DiagonalBrick", "DiagonalCross", "Divot", "DottedDiamond", "DottedGrid", "ForwardDiagonal", "Horizontal", "HorizontalBrick", "LargeCheckerBoard", "LargeConfetti", "LargeGrid", "LightDownwardDiagonal", "LightHorizontal", "LightUpwardDiagonal", "LightVertical", "Max", "Min", "NarrowHorizontal", "NarrowVertical", "OutlinedDiamond", "Percent05", "Percent10", "Percent20", "Percent25", "Percent30", "Percent40", "Percent50", "Percent60", "Percent70", "Percent75", "Percent80", "Percent90", "Plaid", "Shingle", "SmallCheckerBoard", "SmallConfetti", "SmallGrid", "SolidDiamond", "Sphere", "Trellis", "Vertical", "Wave", "Weave", "WideDownwardDiagonal", "WideUpwardDiagonal", "HatchStyle.ZigZag"})
        Me.ComboBox_HatchStyle.Location = New System.Drawing.Point(136, 296)
        Me.ComboBox_HatchStyle.Name = "ComboBox_HatchStyle"
        Me.ComboBox_HatchStyle.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox_HatchStyle.TabIndex = 25
        '
        'TextBox_GradientColorMax
        '
        Me.TextBox_GradientColorMax.Location = New System.Drawing.Point(136, 195)
        Me.TextBox_GradientColorMax.Name = "TextBox_GradientColorMax"
        Me.TextBox_GradientColorMax.Size = New System.Drawing.Size(114, 20)
        Me.TextBox_GradientColorMax.TabIndex = 24
        Me.TextBox_GradientColorMax.Text = ""
        '
        'TextBox_GradientColorMin
        '
        Me.TextBox_GradientColorMin.Location = New System.Drawing.Point(136, 165)
        Me.TextBox_GradientColorMin.Name = "TextBox_GradientColorMin"
        Me.TextBox_GradientColorMin.Size = New System.Drawing.Size(114, 20)
        Me.TextBox_GradientColorMin.TabIndex = 23
        Me.TextBox_GradientColorMin.Text = ""
        '
        'TextBox_GradientHeight
        '
        Me.TextBox_GradientHeight.Location = New System.Drawing.Point(136, 135)
        Me.TextBox_GradientHeight.Name = "TextBox_GradientHeight"
        Me.TextBox_GradientHeight.Size = New System.Drawing.Size(144, 20)
        Me.TextBox_GradientHeight.TabIndex = 22
        Me.TextBox_GradientHeight.Text = ""
        '
        'TextBox_GradientWidth
        '
        Me.TextBox_GradientWidth.Location = New System.Drawing.Point(136, 105)
        Me.TextBox_GradientWidth.Name = "TextBox_GradientWidth"
        Me.TextBox_GradientWidth.Size = New System.Drawing.Size(144, 20)
        Me.TextBox_GradientWidth.TabIndex = 21
        Me.TextBox_GradientWidth.Text = ""
        '
        'TextBox_GradientY
        '
        Me.TextBox_GradientY.Location = New System.Drawing.Point(136, 75)
        Me.TextBox_GradientY.Name = "TextBox_GradientY"
        Me.TextBox_GradientY.Size = New System.Drawing.Size(144, 20)
        Me.TextBox_GradientY.TabIndex = 20
        Me.TextBox_GradientY.Text = ""
        '
        'TextBox_GradientX
        '
        Me.TextBox_GradientX.Location = New System.Drawing.Point(136, 45)
        Me.TextBox_GradientX.Name = "TextBox_GradientX"
        Me.TextBox_GradientX.Size = New System.Drawing.Size(144, 20)
        Me.TextBox_GradientX.TabIndex = 19
        Me.TextBox_GradientX.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 23)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Gradient Mode:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 193)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 23)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Color Max:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 23)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Color Min:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 23)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Gradient Rect Height:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 23)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Gradient Rect Width:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Gradient Rect Y:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 23)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Gradient Rect X:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadioButton_Texture
        '
        Me.RadioButton_Texture.Location = New System.Drawing.Point(8, 439)
        Me.RadioButton_Texture.Name = "RadioButton_Texture"
        Me.RadioButton_Texture.TabIndex = 3
        Me.RadioButton_Texture.Text = "Texture"
        '
        'RadioButton_Solid
        '
        Me.RadioButton_Solid.Location = New System.Drawing.Point(8, 366)
        Me.RadioButton_Solid.Name = "RadioButton_Solid"
        Me.RadioButton_Solid.TabIndex = 2
        Me.RadioButton_Solid.Text = "Solid"
        '
        'RadioButton_Hatch
        '
        Me.RadioButton_Hatch.Location = New System.Drawing.Point(8, 264)
        Me.RadioButton_Hatch.Name = "RadioButton_Hatch"
        Me.RadioButton_Hatch.TabIndex = 1
        Me.RadioButton_Hatch.Text = "Hatch"
        '
        'RadioButton_LinearGradient
        '
        Me.RadioButton_LinearGradient.Location = New System.Drawing.Point(8, 13)
        Me.RadioButton_LinearGradient.Name = "RadioButton_LinearGradient"
        Me.RadioButton_LinearGradient.TabIndex = 0
        Me.RadioButton_LinearGradient.Text = "Linear Gradient"
        '
        'TextBox_Vendor
        '
        Me.TextBox_Vendor.Enabled = False
        Me.TextBox_Vendor.Location = New System.Drawing.Point(248, 111)
        Me.TextBox_Vendor.Name = "TextBox_Vendor"
        Me.TextBox_Vendor.ReadOnly = True
        Me.TextBox_Vendor.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_Vendor.TabIndex = 21
        Me.TextBox_Vendor.Text = "QuaviVik"
        Me.TextBox_Vendor.Visible = False
        '
        'TextBox_Type
        '
        Me.TextBox_Type.Location = New System.Drawing.Point(248, 86)
        Me.TextBox_Type.Name = "TextBox_Type"
        Me.TextBox_Type.ReadOnly = True
        Me.TextBox_Type.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_Type.TabIndex = 20
        Me.TextBox_Type.Text = "Graphic Brush"
        '
        'TextBox_Desc
        '
        Me.TextBox_Desc.Location = New System.Drawing.Point(248, 61)
        Me.TextBox_Desc.Name = "TextBox_Desc"
        Me.TextBox_Desc.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_Desc.TabIndex = 19
        Me.TextBox_Desc.Text = ""
        '
        'TextBox_Name
        '
        Me.TextBox_Name.Location = New System.Drawing.Point(248, 36)
        Me.TextBox_Name.Name = "TextBox_Name"
        Me.TextBox_Name.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_Name.TabIndex = 18
        Me.TextBox_Name.Text = ""
        '
        'TextBox4
        '
        Me.TextBox4.Enabled = False
        Me.TextBox4.Location = New System.Drawing.Point(8, 111)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(232, 20)
        Me.TextBox4.TabIndex = 17
        Me.TextBox4.Text = "Vendor"
        Me.TextBox4.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(8, 86)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(232, 20)
        Me.TextBox3.TabIndex = 16
        Me.TextBox3.Text = "Component Type"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(8, 61)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(232, 20)
        Me.TextBox2.TabIndex = 15
        Me.TextBox2.Text = "Component Description"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 36)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(232, 20)
        Me.TextBox1.TabIndex = 14
        Me.TextBox1.Text = "Component Name"
        '
        'Browser_Label
        '
        Me.Browser_Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Browser_Label.Location = New System.Drawing.Point(544, 6)
        Me.Browser_Label.Name = "Browser_Label"
        Me.Browser_Label.Size = New System.Drawing.Size(24, 23)
        Me.Browser_Label.TabIndex = 13
        Me.Browser_Label.Text = "..."
        Me.Browser_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Desc
        '
        Me.Label_Desc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Desc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Desc.Location = New System.Drawing.Point(8, 6)
        Me.Label_Desc.Name = "Label_Desc"
        Me.Label_Desc.Size = New System.Drawing.Size(232, 23)
        Me.Label_Desc.TabIndex = 11
        Me.Label_Desc.Text = "Property"
        Me.Label_Desc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Value
        '
        Me.Label_Value.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Value.Location = New System.Drawing.Point(248, 6)
        Me.Label_Value.Name = "Label_Value"
        Me.Label_Value.Size = New System.Drawing.Size(288, 23)
        Me.Label_Value.TabIndex = 10
        Me.Label_Value.Text = "Value"
        Me.Label_Value.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(325, 336)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.TabIndex = 6
        Me.Cancel.Text = "Cancel"
        '
        'OK
        '
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(229, 336)
        Me.OK.Name = "OK"
        Me.OK.TabIndex = 5
        Me.OK.Text = "OK"
        '
        'PD_CompGraphicBrushEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 368)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "PD_CompGraphicBrushEditor"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Graphic Brush Properties"
        Me.Panel.ResumeLayout(False)
        Me.GroupBox_BrushStyle.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
