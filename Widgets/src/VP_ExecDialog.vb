' Collects an executable name, a project name, a build directory and a console-window flag, and
' reports whether the user confirmed them. The caller can preload values through the set methods,
' which write both the field and its control. It then shows the form and reads getResult and the
' get methods after the form closes. Build copies every control back into the fields and validates
' them; any failed check clears the three strings, so the get methods return empty text. The
' result stays Cancel unless every check passes, including when the window is closed without
' either button.
Imports obvafen.PD_WinFormTools

Public Class VP_ExecDialog

    ''' <summary>
    ''' Starts as Cancel and becomes OK only at the end of a successful Build click, so any other
    ''' way of closing reports Cancel.
    ''' </summary>
    Private m_result As Windows.Forms.DialogResult
    Private m_console As Boolean
    Private m_execName As String
    Private m_projectName As String
    Private m_projectPath As String

    Public Sub New()
        MyBase.New()
        'Required for Windows Form Designer support
        InitializeComponent()
        ' Mono sizes the window before Text gives it a caption, which then takes the bottom rows of the
        ' client area; setting the client size again makes room for both.
        Me.ClientSize = Me.ClientSize

        'Default properties
        m_result = Windows.Forms.DialogResult.Cancel
        m_execName = Nothing
        m_projectName = Nothing
        m_projectPath = Nothing
        m_console = True
    End Sub

    Public Function getResult() As Windows.Forms.DialogResult
        Return m_result
    End Function

    ''' <summary>
    ''' Joins the build directory and the project name with a backslash, so "C:\work" and "demo"
    ''' give "C:\work\demo". If either part is unset, the result is empty text rather than a partial
    ''' path.
    ''' </summary>
    Public Function getTargetDir() As String
        If IsNothing(m_projectName) Then
            Return ""
        End If
        If IsNothing(m_projectPath) Then
            Return ""
        End If
        Return m_projectPath + "\" + m_projectName
    End Function

    ''' <summary>
    ''' Same join with the executable name appended, so the values above plus "demo.exe" give
    ''' "C:\work\demo\demo.exe". Any missing part gives empty text.
    ''' </summary>
    Public Function getTargetPath() As String
        If IsNothing(m_execName) Then
            Return ""
        End If
        If IsNothing(m_projectName) Then
            Return ""
        End If
        If IsNothing(m_projectPath) Then
            Return ""
        End If

        Return m_projectPath + "\" + m_projectName + "\" + m_execName
    End Function

    Public Function getExecName() As String
        If IsNothing(m_execName) Then
            Return ""
        End If
        Return m_execName
    End Function

    Public Sub setExecName(ByVal execName As String)
        m_execName = execName
        TextBox_ExecName.Text = execName
    End Sub

    Public Function getProjectName() As String
        If IsNothing(m_projectName) Then
            Return ""
        End If
        Return m_projectName
    End Function

    Public Sub setProjectName(ByVal projectName As String)
        m_projectName = projectName
        TextBox_ProjectName.Text = projectName
    End Sub

    Public Function getBuildDir() As String
        If IsNothing(m_projectPath) Then
            Return ""
        End If
        Return m_projectPath
    End Function

    Public Sub setBuildDir(ByVal targetPath As String)
        m_projectPath = targetPath
        TextBox_TargetPath.Text = targetPath
    End Sub

    Public Function getConsoleWindowStatus() As Boolean
        Return m_console
    End Function

    Public Sub setConsoleWindowStatus(ByVal checked As Boolean)
        m_console = checked
        CheckBox_Console.Checked = checked
    End Sub

    ''' <summary>
    ''' The text boxes, not the fields, hold the current values here, since typing and browsing
    ''' change only the controls.
    ''' </summary>
    Private Sub Button_Build_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Build.Click
        Dim dr As Windows.Forms.DialogResult

        ' Reset first so that a failed or declined attempt cannot leave an earlier OK in place.
        m_result = Windows.Forms.DialogResult.Cancel
        m_execName = TextBox_ExecName.Text
        m_projectName = TextBox_ProjectName.Text
        m_projectPath = TextBox_TargetPath.Text
        m_console = CheckBox_Console.Checked

        ' Check for executable name
        If stringEmpty(m_execName) Then
            ' Each rejection clears the three strings but keeps the console flag, and it leaves
            ' the form open for correction.
            MessageBox.Show("No executable name specified", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_execName = Nothing
            m_projectPath = Nothing
            m_projectName = Nothing
            Return
        End If

        If stringEmpty(m_projectName) Then
            MessageBox.Show("No project name specified", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_execName = Nothing
            m_projectPath = Nothing
            m_projectName = Nothing
            Return
        End If

        If stringEmpty(m_projectPath) Then
            MessageBox.Show("No project build path specified", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_execName = Nothing
            m_projectPath = Nothing
            m_projectName = Nothing
            Return
        End If

        ' Check if project path exists.
        If Not System.IO.Directory.Exists(m_projectPath) Then
            ' Only the parent build directory must exist; the project folder inside it may be
            ' missing.
            MessageBox.Show("Project path " + m_projectPath + " does not exist", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_execName = Nothing
            m_projectPath = Nothing
            m_projectName = Nothing
            Return

        Else
            Dim destProjectPath As String
            destProjectPath = m_projectPath + "\" + m_projectName
            ' An existing project folder is accepted only after the user answers Yes. No abandons
            ' the attempt without closing the form.
            If System.IO.Directory.Exists(destProjectPath) Then
                dr = MessageBox.Show("Project path " + destProjectPath + " already exists. Overwrite?", "Project path exists", _
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If dr = Windows.Forms.DialogResult.No Then
                    m_execName = Nothing
                    m_projectPath = Nothing
                    m_projectName = Nothing
                    Return
                End If
            End If
        End If

        ' Everything seems valid, so return ok.
        m_result = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the strings so the get methods return empty text; the console flag keeps its last
    ''' value.
    ''' </summary>
    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        m_result = Windows.Forms.DialogResult.Cancel
        m_execName = Nothing
        m_projectPath = Nothing
        m_projectName = Nothing
        Me.Close()
    End Sub

    Private Sub Button_Browser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Browser.Click
        'THIS CODEBLOCK CONTAINS BROWSER CODE
        Dim filepath As Windows.Forms.FolderBrowserDialog
        Dim result As Windows.Forms.DialogResult
        ' Browsing fills only the text box; m_projectPath takes the new value on the next Build
        ' click.
        filepath = New Windows.Forms.FolderBrowserDialog
        If IsNothing(filepath) Then
            Return
        End If
        filepath.Description = "Browse for project path"
        result = filepath.ShowDialog
        ' A cancelled folder choice leaves the typed path unchanged.
        If result = Windows.Forms.DialogResult.OK Then
            ' Return full path of folder selected OK/Default button in foldername 
            TextBox_TargetPath.Text = filepath.SelectedPath
        End If
    End Sub

End Class
