' A modal dialog that edits one brush of four kinds (linear gradient, hatch, solid or texture) and
' shows a live preview of it. The caller fills it through the set methods and setBrush, shows it,
' then checks okClicked and reads the values back through the get methods. The radio buttons
' choose the kind; updateUISelection enables only that kind's controls, and updatePreviewPanel
' rebuilds the matching brush from the text fields and paints it into Panel_Preview. Each brush
' lives in its own field, and a brush is disposed when a newer one replaces it.
Option Explicit On

Imports ADODB
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Math
Imports Microsoft.VisualBasic

Public Class PD_CompGraphicBrushEditor

    ''' <summary>
    ''' Starts every kind at black (gradient black to white, over a 10 by 10 area at the origin),
    ''' with gradient as the current kind and no texture.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_okClicked = False
        m_blockPanelUpdate = False

        Dim ttip As ToolTip
        Dim rect As RectangleF = New RectangleF(0, 0, 10, 10)
        ' This rectangle and these colours match the default text set just below, so the brush
        ' agrees with the fields before the first redraw.
        m_gradientBrush = New LinearGradientBrush(rect, Color.Black, Color.White, LinearGradientMode.BackwardDiagonal)
        m_hatchBrush = New HatchBrush(HatchStyle.BackwardDiagonal, Color.Black)
        m_solidBrush = New SolidBrush(Color.Black)
        m_textureBrush = Nothing

        m_brushType = BRUSH_TYPE.GRADIENT

        TextBox_GradientX.Text = "0.0"
        TextBox_GradientY.Text = "0.0"
        TextBox_GradientWidth.Text = "10.0"
        TextBox_GradientHeight.Text = "10.0"
        TextBox_GradientColorMin.Text = "Black"
        TextBox_GradientColorMax.Text = "White"
        ComboBox_GradientMode.Text = "BackwardDiagonal"
        ComboBox_HatchStyle.Text = "BackwardDiagonal"
        TextBox_HatchColor.Text = "Black"
        TextBox_SolidColor.Text = "Black"

        ' Enables controls from the radio buttons' designer state, not from m_brushType, which is
        ' set to GRADIENT above whatever is checked.
        updateUISelection()

        ttip = New ToolTip
        ttip.SetToolTip(Me.Label_TextureImage, "Double click to view image")
    End Sub

    ''' <summary>
    ''' Smallest gradient width and height allowed, both when drawing the preview and when a width
    ''' or height field loses focus.
    ''' </summary>
    Private Const GRADIENT_EPSILON As Integer = 1
    ''' <summary>
    ''' Starts False and becomes True only in OK_Click, so closing the window any other way counts
    ''' as cancel.
    ''' </summary>
    Private m_okClicked As Boolean
    Private m_brushType As BRUSH_TYPE
    Private m_hatchBrush As HatchBrush
    Private m_solidBrush As SolidBrush
    ''' <summary>
    ''' True while updatePreviewPanel is drawing, so a Paint raised during that drawing does not
    ''' start another redraw.
    ''' </summary>
    Private m_blockPanelUpdate As Boolean
    Private m_textureBrush As TextureBrush
    Private m_gradientBrush As LinearGradientBrush
    ''' <summary>
    ''' The image this form loaded from a file. Only this image is disposed when a new file replaces
    ''' it.
    ''' </summary>
    Private m_fileImage As Image

    Public Enum BRUSH_TYPE
        GRADIENT = 0
        HATCH = 1
        SOLID = 2
        TEXTURE = 3
    End Enum

    ''' <summary>
    ''' Each group of controls is enabled only while its own radio button is checked, so exactly one
    ''' group can be edited at a time.
    ''' </summary>
    Private Sub updateUISelection()
        If RadioButton_LinearGradient.Checked = True Then
            TextBox_GradientX.Enabled = True
            TextBox_GradientY.Enabled = True
            TextBox_GradientWidth.Enabled = True
            TextBox_GradientHeight.Enabled = True
            TextBox_GradientColorMin.Enabled = True
            TextBox_GradientColorMax.Enabled = True
            Browser_ColorMin.Enabled = True
            Browser_ColorMax.Enabled = True
            ComboBox_GradientMode.Enabled = True
        Else
            TextBox_GradientX.Enabled = False
            TextBox_GradientY.Enabled = False
            TextBox_GradientWidth.Enabled = False
            TextBox_GradientHeight.Enabled = False
            TextBox_GradientColorMin.Enabled = False
            TextBox_GradientColorMax.Enabled = False
            Browser_ColorMin.Enabled = False
            Browser_ColorMax.Enabled = False
            ComboBox_GradientMode.Enabled = False
        End If

        If RadioButton_Hatch.Checked = True Then
            ComboBox_HatchStyle.Enabled = True
            TextBox_HatchColor.Enabled = True
            Browser_HatchColor.Enabled = True
        Else
            ComboBox_HatchStyle.Enabled = False
            TextBox_HatchColor.Enabled = False
            Browser_HatchColor.Enabled = False
        End If

        If RadioButton_Solid.Checked Then
            TextBox_SolidColor.Enabled = True
            Browser_SolidColor.Enabled = True
        Else
            TextBox_SolidColor.Enabled = False
            Browser_SolidColor.Enabled = False
        End If

        If RadioButton_Texture.Checked Then
            Label_TextureImage.Enabled = True
            Browser_TextureImage.Enabled = True
        Else
            Label_TextureImage.Enabled = False
            Browser_TextureImage.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Draws straight onto the panel through CreateGraphics instead of inside a Paint event.
    ''' Gradient, hatch and solid brushes are rebuilt from the current field text on every call, so
    ''' the stored brush always matches what the fields show. A texture brush is never rebuilt here;
    ''' it is drawn as it is.
    ''' </summary>
    Private Sub updatePreviewPanel()
        Dim ctx As Graphics
        ctx = Me.Panel_Preview.CreateGraphics
        If IsNothing(ctx) = True Then Exit Sub

        ' Cleared again after the Try block, so a failed draw does not leave the Paint handler
        ' blocked.
        m_blockPanelUpdate = True

        Dim rectEnclosing As Rectangle
        rectEnclosing = New Rectangle(0, 0, Panel_Preview.Width, Panel_Preview.Height)

        Try
            If m_brushType = BRUSH_TYPE.GRADIENT Then
                Dim rectGradientWidth As Single
                rectGradientWidth = PD_WinTypeMgr.strToInt(TextBox_GradientWidth.Text)
                Dim rectGradientHeight As Single
                rectGradientHeight = PD_WinTypeMgr.strToInt(TextBox_GradientHeight.Text)

                ' A rectangle with no area cannot define a gradient. A width that parses to 0 or
                ' to -5 is drawn as 1 instead.
                If rectGradientWidth < GRADIENT_EPSILON Then rectGradientWidth = GRADIENT_EPSILON
                If rectGradientHeight < GRADIENT_EPSILON Then rectGradientHeight = GRADIENT_EPSILON
                Dim rectGradient As RectangleF
                rectGradient = New RectangleF(PD_WinTypeMgr.strToInt(TextBox_GradientX.Text), PD_WinTypeMgr.strToInt(TextBox_GradientY.Text), rectGradientWidth, rectGradientHeight)

                ' The old brush is released before the field takes the new one, so repeated
                ' redraws do not pile up GDI+ brushes.
                If IsNothing(m_gradientBrush) = False Then m_gradientBrush.Dispose()
                m_gradientBrush = New LinearGradientBrush(rectGradient, PD_WinTypeMgr.getColorFromName(TextBox_GradientColorMin.Text), PD_WinTypeMgr.getColorFromName(TextBox_GradientColorMax.Text), PD_WinTypeMgr.getLinearGradientModeFromName(ComboBox_GradientMode.Text))

                ctx.FillRectangle(m_gradientBrush, rectEnclosing)
            ElseIf m_brushType = BRUSH_TYPE.HATCH Then

                If IsNothing(m_hatchBrush) = False Then m_hatchBrush.Dispose()
                m_hatchBrush = New HatchBrush(PD_WinTypeMgr.getHatchBrushStyleFromName(ComboBox_HatchStyle.Text), PD_WinTypeMgr.getColorFromName(TextBox_HatchColor.Text))

                ctx.FillRectangle(m_hatchBrush, rectEnclosing)
            ElseIf m_brushType = BRUSH_TYPE.SOLID Then

                If IsNothing(m_solidBrush) = False Then m_solidBrush.Dispose()
                m_solidBrush = New SolidBrush(PD_WinTypeMgr.getColorFromName(TextBox_SolidColor.Text))

                ctx.FillRectangle(m_solidBrush, rectEnclosing)
            ElseIf m_brushType = BRUSH_TYPE.TEXTURE Then

                ' With no texture brush, or a brush with no image, the panel is cleared to its own
                ' background instead of keeping an older picture.
                If IsNothing(m_textureBrush) = True Then
                    ctx.Clear(Me.Panel_Preview.BackColor)
                ElseIf IsNothing(m_textureBrush.Image) = True Then
                    ctx.Clear(Me.Panel_Preview.BackColor)
                Else
                    ctx.FillRectangle(m_textureBrush, rectEnclosing)
                End If
            End If
        Catch ex As Exception

        End Try

        ctx.Dispose()
        m_blockPanelUpdate = False
    End Sub

    ''' <summary>
    ''' The non-texture handlers each release the texture brush and its image, set their own kind,
    ''' then refresh the enabled controls and the preview.
    ''' </summary>
    Private Sub RadioButton_LinearGradient_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_LinearGradient.CheckedChanged
        If IsNothing(m_textureBrush) = False Then
            If IsNothing(m_textureBrush.Image) = False Then
                m_textureBrush.Image.Dispose()
            End If
            m_textureBrush.Dispose()
            m_textureBrush = Nothing
        End If

        m_brushType = BRUSH_TYPE.GRADIENT

        updateUISelection()
        updatePreviewPanel()
    End Sub

    Private Sub RadioButton_Hatch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_Hatch.CheckedChanged
        If IsNothing(m_textureBrush) = False Then
            If IsNothing(m_textureBrush.Image) = False Then
                m_textureBrush.Image.Dispose()
            End If
            m_textureBrush.Dispose()
            m_textureBrush = Nothing
        End If

        m_brushType = BRUSH_TYPE.HATCH

        updateUISelection()
        updatePreviewPanel()
    End Sub

    Private Sub RadioButton_Solid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_Solid.CheckedChanged
        If IsNothing(m_textureBrush) = False Then
            If IsNothing(m_textureBrush.Image) = False Then
                m_textureBrush.Image.Dispose()
            End If
            m_textureBrush.Dispose()
            m_textureBrush = Nothing
        End If

        m_brushType = BRUSH_TYPE.SOLID

        updateUISelection()
        updatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Builds a texture brush from the image the label shows, if it shows one. With no image the
    ''' preview is cleared.
    ''' </summary>
    Private Sub RadioButton_Texture_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_Texture.CheckedChanged
        m_brushType = BRUSH_TYPE.TEXTURE

        If IsNothing(Me.Label_TextureImage.BackgroundImage) = False Then
            m_textureBrush = New TextureBrush(Me.Label_TextureImage.BackgroundImage)
        End If

        updateUISelection()
        updatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Each colour button opens the dialog on the colour named in its text box. On OK the chosen
    ''' colour's name goes back into the box and the preview is redrawn; on cancel the text is left
    ''' unchanged.
    ''' </summary>
    Private Sub Browser_ColorMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser_ColorMin.Click
        Dim clrDialog As ColorDialog
        clrDialog = New ColorDialog
        If IsNothing(clrDialog) = True Then Exit Sub
        clrDialog.Color = PD_WinTypeMgr.getColorFromName(Me.TextBox_GradientColorMin.Text)
        Dim res As DialogResult
        res = clrDialog.ShowDialog
        If res <> Windows.Forms.DialogResult.OK Then Exit Sub
        TextBox_GradientColorMin.Text = PD_WinTypeMgr.getColorName(clrDialog.Color)
        updatePreviewPanel()
    End Sub

    Private Sub Browser_ColorMax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser_ColorMax.Click
        Dim clrDialog As ColorDialog
        clrDialog = New ColorDialog
        If IsNothing(clrDialog) = True Then Exit Sub
        clrDialog.Color = PD_WinTypeMgr.getColorFromName(TextBox_GradientColorMax.Text)
        Dim res As DialogResult
        res = clrDialog.ShowDialog
        If res <> Windows.Forms.DialogResult.OK Then Exit Sub
        TextBox_GradientColorMax.Text = PD_WinTypeMgr.getColorName(clrDialog.Color)
        updatePreviewPanel()
    End Sub

    Private Sub Browser_HatchColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser_HatchColor.Click
        Dim clrDialog As ColorDialog
        clrDialog = New ColorDialog
        If IsNothing(clrDialog) = True Then Exit Sub
        clrDialog.Color = PD_WinTypeMgr.getColorFromName(TextBox_HatchColor.Text)
        Dim res As DialogResult
        res = clrDialog.ShowDialog
        If res <> Windows.Forms.DialogResult.OK Then Exit Sub
        TextBox_HatchColor.Text = PD_WinTypeMgr.getColorName(clrDialog.Color)
        updatePreviewPanel()
    End Sub

    Private Sub Browser_SolidColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser_SolidColor.Click
        Dim clrDialog As ColorDialog
        clrDialog = New ColorDialog
        If IsNothing(clrDialog) = True Then Exit Sub
        clrDialog.Color = PD_WinTypeMgr.getColorFromName(TextBox_SolidColor.Text)
        Dim res As DialogResult
        res = clrDialog.ShowDialog
        If res <> Windows.Forms.DialogResult.OK Then Exit Sub
        TextBox_SolidColor.Text = PD_WinTypeMgr.getColorName(clrDialog.Color)
        updatePreviewPanel()
    End Sub

    Private Sub Browser_TextureImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser_TextureImage.Click

        Dim fileDialog As OpenFileDialog
        fileDialog = New OpenFileDialog
        If IsNothing(fileDialog) = True Then Exit Sub

        ' Only files passing PD_WinFormTools.isValidImageFile are loaded.
        fileDialog.Filter = "Image files (jpg, bmp, gif, tif) | *.jpg;*.bmp;*.gif;*.tif"

        If fileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If PD_WinFormTools.isValidImageFile(fileDialog.FileName, True) = True Then
                Dim img As Image
                img = Image.FromFile(fileDialog.FileName)
                If IsNothing(img) = True Then Exit Sub
                ' The brush and the label share this Image object. Image.FromFile keeps the file
                ' open until the image is disposed.
                ' Only an image opened here is disposed; one given to setTextureParameters is the caller's.
                Dim oldImg As Image = Me.m_fileImage
                ' The new brush and the label get the new image before the previous file image is
                ' disposed. Nothing on the form is left pointing at a disposed image.
                If IsNothing(Me.m_textureBrush) = False Then Me.m_textureBrush.Dispose()
                Me.m_textureBrush = New TextureBrush(img)
                Me.Label_TextureImage.BackgroundImage = img
                Me.m_fileImage = img
                If IsNothing(oldImg) = False Then oldImg.Dispose()
                updatePreviewPanel()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The preview follows the text fields only when focus leaves a field, not on every keystroke.
    ''' </summary>
    Private Sub TextBox_GradientX_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_GradientX.Leave
        updatePreviewPanel()
    End Sub

    Private Sub TextBox_GradientY_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_GradientY.Leave
        updatePreviewPanel()
    End Sub

    ''' <summary>
    ''' A width below the minimum is written back into the field as 1. The field then shows the same
    ''' value that updatePreviewPanel draws with.
    ''' </summary>
    Private Sub TextBox_GradientWidth_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_GradientWidth.Leave
        Dim val As Single
        val = PD_WinTypeMgr.strToInt(TextBox_GradientWidth.Text)
        If val < GRADIENT_EPSILON Then
            TextBox_GradientWidth.Text = GRADIENT_EPSILON
        End If
        updatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Same clamp as the width field, applied to the height.
    ''' </summary>
    Private Sub TextBox_GradientHeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_GradientHeight.Leave
        Dim val As Single
        val = PD_WinTypeMgr.strToInt(TextBox_GradientHeight.Text)
        If val < GRADIENT_EPSILON Then
            TextBox_GradientHeight.Text = GRADIENT_EPSILON
        End If
        updatePreviewPanel()
    End Sub

    Private Sub TextBox_GradientColorMin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_GradientColorMin.Leave
        updatePreviewPanel()
    End Sub

    Private Sub TextBox_GradientColorMax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_GradientColorMax.Leave
        updatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Both combo boxes redraw only when a list item is selected.
    ''' </summary>
    Private Sub ComboBox_GradientMode_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_GradientMode.SelectedIndexChanged
        updatePreviewPanel()
    End Sub

    Private Sub ComboBox_HatchStyle_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_HatchStyle.SelectedIndexChanged
        updatePreviewPanel()
    End Sub

    Private Sub TextBox_HatchColor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_HatchColor.Leave
        updatePreviewPanel()
    End Sub

    Private Sub TextBox_SolidColor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_SolidColor.Leave
        updatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Shows the texture brush's image through PD_WinFormTools.displayImage. Does nothing when
    ''' there is no brush or the brush has no image.
    ''' </summary>
    Private Sub Label_TextureImage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_TextureImage.DoubleClick
        If IsNothing(Me.m_textureBrush) = True Then Exit Sub
        If IsNothing(Me.m_textureBrush.Image) = True Then Exit Sub
        PD_WinFormTools.displayImage(Me.m_textureBrush.Image)
    End Sub

    ''' <summary>
    ''' Redraws the preview whenever the panel repaints, unless a redraw is already in progress.
    ''' </summary>
    Private Sub Panel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel.Paint
        MyBase.OnPaint(e)

        If m_blockPanelUpdate = True Then Exit Sub

        updatePreviewPanel()
    End Sub

    ''' <summary>
    ''' OK and Cancel differ only in the flag they leave for okClicked. Both close the form.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.m_okClicked = True
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.m_okClicked = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Name and description pass straight through the two text boxes.
    ''' </summary>
    Public Sub getNameAndDesc(ByRef name As String, ByRef desc As String)
        name = TextBox_Name.Text
        desc = TextBox_Desc.Text
    End Sub

    Public Sub setNameAndDesc(ByVal name As String, ByVal desc As String)
        TextBox_Name.Text = name
        TextBox_Desc.Text = desc
    End Sub

    ''' <summary>
    ''' The caller rebuilds the service list by clearing it and adding names one by one.
    ''' </summary>
    Public Sub clearServiceNameList()
        ComboBox_Service.Items.Clear()
    End Sub

    Public Sub addServiceNameToList(ByVal service As String)
        ComboBox_Service.Items.Add(service)
    End Sub

    Public Sub getServiceName(ByRef service As String)
        service = ComboBox_Service.Text
    End Sub

    ''' <summary>
    ''' Sets the combo text directly, so a name that is not in the list can still be shown and later
    ''' returned by getServiceName.
    ''' </summary>
    Public Sub setServiceName(ByVal service As String)
        ComboBox_Service.Text = service
    End Sub

    ''' <summary>
    ''' br is stored in the field for its type, so its runtime class must match type or the
    ''' assignment fails with an InvalidCastException. Any value other than GRADIENT, HATCH or SOLID
    ''' is treated as a texture. Checking the radio button runs its CheckedChanged handler, which
    ''' redraws and rebuilds the brush from the parameter fields. The fields therefore decide the
    ''' final brush, and the parameter setters should run before this call. If the button is already
    ''' checked, no event fires and nothing is redrawn.
    ''' </summary>
    Public Sub setBrush(ByVal br As Brush, ByVal type As BRUSH_TYPE)
        ' The editor disposes the brushes it replaces, so it keeps a copy and the caller's brush stays usable.
        If IsNothing(br) = False Then br = br.Clone()
        m_brushType = type

        If m_brushType = BRUSH_TYPE.GRADIENT Then
            m_gradientBrush = br
            RadioButton_LinearGradient.Checked = True
        ElseIf m_brushType = BRUSH_TYPE.HATCH Then
            m_hatchBrush = br
            RadioButton_Hatch.Checked = True
        ElseIf m_brushType = BRUSH_TYPE.SOLID Then
            m_solidBrush = br
            RadioButton_Solid.Checked = True
        Else
            m_textureBrush = br
            RadioButton_Texture.Checked = True
        End If
    End Sub

    Public Function getBrushType() As BRUSH_TYPE
        Return m_brushType
    End Function

    ''' <summary>
    ''' Numbers come back from PD_WinTypeMgr.strToInt on the field text. Colours and mode come back
    ''' as the raw text, unchecked.
    ''' </summary>
    Public Sub getGradientParameters(ByRef x As Double, ByRef y As Double, ByRef w As Double, ByRef h As Double, ByRef mincolor As String, ByRef maxcolor As String, ByRef gradmode As String)
        x = PD_WinTypeMgr.strToInt(TextBox_GradientX.Text)
        y = PD_WinTypeMgr.strToInt(TextBox_GradientY.Text)
        w = PD_WinTypeMgr.strToInt(TextBox_GradientWidth.Text)
        h = PD_WinTypeMgr.strToInt(TextBox_GradientHeight.Text)
        mincolor = TextBox_GradientColorMin.Text
        maxcolor = TextBox_GradientColorMax.Text
        gradmode = ComboBox_GradientMode.Text
    End Sub

    ''' <summary>
    ''' Numbers are shown as CType string conversions. Setting the text does not redraw; the preview
    ''' updates on the next redraw.
    ''' </summary>
    Public Sub setGradientParameters(ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal h As Double, ByVal mincolor As String, ByVal maxcolor As String, ByVal gradmode As String)
        TextBox_GradientX.Text = CType(x, String)
        TextBox_GradientY.Text = CType(y, String)
        TextBox_GradientWidth.Text = CType(w, String)
        TextBox_GradientHeight.Text = CType(h, String)
        TextBox_GradientColorMin.Text = mincolor
        TextBox_GradientColorMax.Text = maxcolor
        ComboBox_GradientMode.Text = gradmode
    End Sub

    Public Sub getHatchParameters(ByRef hatchstyle As String, ByRef c As String)
        hatchstyle = ComboBox_HatchStyle.Text
        c = TextBox_HatchColor.Text
    End Sub

    Public Sub setHatchParameters(ByVal hatchstyle As String, ByVal c As String)
        ComboBox_HatchStyle.Text = hatchstyle
        TextBox_HatchColor.Text = c
    End Sub

    Public Sub getSolidParameters(ByRef c As String)
        c = TextBox_SolidColor.Text
    End Sub

    Public Sub setSolidParameters(ByVal c As String)
        TextBox_SolidColor.Text = c
    End Sub

    ''' <summary>
    ''' Returns the texture brush's image, or Nothing when there is no texture brush.
    ''' </summary>
    Public Sub getTextureParameters(ByRef img As Image)
        If IsNothing(m_textureBrush) = True Then
            img = Nothing
        Else
            img = m_textureBrush.Image()
        End If
    End Sub

    ''' <summary>
    ''' Nothing clears both the brush and the label. An image given here is not stored in
    ''' m_fileImage, so loading a new file later does not dispose it.
    ''' </summary>
    Public Sub setTextureParameters(ByVal img As Image)
        If IsNothing(img) = True Then
            m_textureBrush = Nothing
            Me.Label_TextureImage.BackgroundImage = Nothing
        Else
            m_textureBrush = New TextureBrush(img)
            Label_TextureImage.BackgroundImage = img
        End If
    End Sub

    ''' <summary>
    ''' Read after the form closes to tell OK from cancel.
    ''' </summary>
    Public Function okClicked() As Boolean
        Return m_okClicked
    End Function

End Class
