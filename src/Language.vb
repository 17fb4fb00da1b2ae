Imports System.IO
Imports Microsoft.Win32

Public Class Language
#Region "Global Variables"
    ''' <summary>
    ''' The registry value under HKEY_CURRENT_USER is read on every access. "Việt Nam" is returned
    ''' both when the value is absent and when the key is missing, because GetValue gives Nothing in
    ''' that case. Setting the property writes straight back to the registry.
    ''' </summary>
    Public Property language() As String
        Get
            Dim value As Object = Registry.GetValue("HKEY_CURRENT_USER\Software\KN\RegToy", "Language", "Việt Nam")
            If value IsNot Nothing Then Return value
            Return "Việt Nam"
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\KN\RegToy", "Language", value)
        End Set
    End Property
#End Region

#Region "Subroutines"
    Private Sub Language_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.language

        ' The built-in language must stay at index 0, because CbBlang_SelectedIndexChanged treats
        ' index 0 as needing no file.
        CbBlang.Items.Add("Việt Nam")
        ' Each .txt file directly inside the Language folder beside the executable becomes one
        ' entry, named by its file name without the extension.
        For Each sFile As String In My.Computer.FileSystem.GetFiles(My.Application.Info.DirectoryPath & "\Language", FileIO.SearchOption.SearchTopLevelOnly, "*.txt")
            CbBlang.Items.Add(Path.GetFileNameWithoutExtension(sFile))
        Next
        CbBlang.Text = language
        SetProcessWorkingSetSize()
    End Sub

    Private Sub Butlangok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butlangok.Click
        ' The choice is stored only when OK is clicked, not when the selection changes.
        language = CbBlang.Text
    End Sub

    Private Sub CbBlang_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbBlang.SelectedIndexChanged
        If CbBlang.SelectedIndex = 0 Then
            Lb1.Text = "Language : Việt Nam"
            Lb2.Text = "My mother language"
            Lb3.Text = ""
            Lb4.Text = ""
            Return
        End If
        ' The file is scanned for a line equal to [TRANSLATION], ignoring case. The next line is
        ' skipped, and the following four lines fill the labels in order. {ENTER} becomes a line
        ' break in only the first two.
        Using r As StreamReader = File.OpenText(My.Application.Info.DirectoryPath & "\Language\" & CbBlang.Text & ".txt")
            Do While r.ReadLine.ToUpper <> "[TRANSLATION]"
            Loop
            r.ReadLine()
            Lb1.Text = r.ReadLine().Replace("{ENTER}", vbCrLf)
            Lb2.Text = r.ReadLine().Replace("{ENTER}", vbCrLf)
            Lb3.Text = r.ReadLine()
            Lb4.Text = r.ReadLine()
        End Using
    End Sub

    Private Sub Lb3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lb3.Click
        ' This opens whatever follows the first colon, with spaces removed. For example, "Site : a
        ' b" becomes "ab". With no colon, IndexOf gives -1, so the whole text is used.
        Diagnostics.Process.Start(Lb3.Text.Substring(Lb3.Text.IndexOf(":") + 1).Replace(" ", ""))
    End Sub

    Private Sub Lb3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lb3.MouseEnter
        Lb3.ForeColor = Color.Blue
    End Sub

    Private Sub Lb3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lb3.MouseLeave
        Lb3.ForeColor = Color.Black
    End Sub

    Public Sub SetProcessWorkingSetSize()
        Try
            ' Passing -1 for both sizes asks Windows to trim this process's working set.
            SetProcessWorkingSetSize(Process.GetCurrentProcess().Handle, -1, -1)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" ( _
    ByVal procHandle As IntPtr, ByVal min As IntPtr, ByVal max As IntPtr) As Boolean
#End Region
End Class
