' Edits two settings, a starting directory and a command-line argument string, each held in a text
' box that callers fill through the setters and read back through the getters. Browse buttons let
' the user pick a folder that fills either box. The result field starts as Cancel, and only a
' confirmed OK whose start directory passes validation changes it to OK. Callers should check
' getDialogResult after the form closes before trusting the getters' values.
Imports System.Windows.Forms.FolderBrowserDialog
Imports System.IO

Imports obvafen.PD_WinFormTools

Public Class VP_ProgSettings

#Region " Windows Form Designer generated code "
    '
    ' MEMBERS
    '                                                                                                    
    Dim m_dialogResult As System.Windows.Forms.DialogResult = DialogResult.Cancel

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Member Functions "

    Private Sub Button_BrowseStartDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_BrowseStartDir.Click
        Dim folderBrowserDlg As New FolderBrowserDialog
        Dim result As DialogResult

        If IsNothing(folderBrowserDlg) Then Exit Sub

        ' ShowDialog blocks until the user closes the picker, and the box is overwritten only on
        ' OK.
        result = folderBrowserDlg.ShowDialog()
        If result = DialogResult.OK Then
            TextBox_StartDir.Text = folderBrowserDlg.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' The selected folder path replaces the whole argument text rather than being appended to it.
    ''' </summary>
    Private Sub Button_BrowseCommandLineArgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_BrowseCommandLineArgs.Click
        Dim folderBrowserDlg As New FolderBrowserDialog
        Dim result As DialogResult

        If IsNothing(folderBrowserDlg) Then Exit Sub

        result = folderBrowserDlg.ShowDialog()
        If result = DialogResult.OK Then
            TextBox_CommandLineArgs.Text = folderBrowserDlg.SelectedPath
        End If
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' A blank start directory skips the existence check and is accepted, while a missing
        ' directory keeps the form open with the result unchanged.
        If Not stringEmpty(TextBox_StartDir.Text) Then
            If Not Directory.Exists(TextBox_StartDir.Text) Then
                MessageBox.Show("Directory " + TextBox_StartDir.Text + " does not exist", "Undefined starting directory", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        m_dialogResult = DialogResult.OK
        ' Closing the form in any other way, including Cancel, leaves the result as Cancel.
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Public Function getDialogResult() As System.Windows.Forms.DialogResult
        Return m_dialogResult
    End Function

    Public Function getStartDir() As String
        Return TextBox_StartDir.Text
    End Function

    Public Sub setStartDir(ByVal path As String)
        ' Passing Nothing leaves the current text untouched.
        If IsNothing(path) Then Exit Sub
        TextBox_StartDir.Text = path
    End Sub

    Public Function getCommandLineArgs() As String
        Return TextBox_CommandLineArgs.Text
    End Function

    Public Sub setCommandLineArgs(ByVal commandLine As String)
        If IsNothing(commandLine) Then Exit Sub
        TextBox_CommandLineArgs.Text = commandLine
    End Sub

#End Region

End Class
