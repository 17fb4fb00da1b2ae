Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' The jobs of the Language window, through the form that the program builds. One class, so that
' the tests, which share the registry value and the Language folder, run one at a time.
Public Class LanguageTests
    Implements IDisposable

    ''' <summary>
    ''' Both names point at the same per-user registry key: Registry.GetValue and SetValue take the
    ''' full path with the hive, and the OpenSubKey and DeleteSubKeyTree calls on CurrentUser take
    ''' the part after it.
    ''' </summary>
    Private Const SubKey As String = "Software\KN\RegToy"
    Private Const KeyName As String = "HKEY_CURRENT_USER\" & SubKey
    ''' <summary>
    ''' Read when xUnit builds the class for a test, before that test touches the registry, so
    ''' Dispose can put back the saved language or remove one the test wrote; Nothing means no value
    ''' was there.
    ''' </summary>
    Private ReadOnly saved As Object = Registry.GetValue(KeyName, "Language", Nothing)
    ''' <summary>
    ''' The Language folder beside the built program, where the window finds its translation files;
    ''' tests write extra files here and Dispose removes them.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetDirectoryName(GetType(Global.Language.Language).Assembly.Location), "Language")
    Private ReadOnly forms As New List(Of Form)
    Private ReadOnly madeFiles As New List(Of String)

    ' Shows a new Language window, which runs its Load.
    Private Function Open() As Global.Language.Language
        ' Every window made here is kept so that Dispose disposes it after the test, even one that
        ' failed.
        Dim form As New Global.Language.Language()
        forms.Add(form)
        form.Show()
        Return form
    End Function

    Private Sub Choose(form As Global.Language.Language, name As String)
        ' IndexOf gives -1 for a name not in the list, which clears the selection instead of
        ' choosing.
        form.CbBlang.SelectedIndex = form.CbBlang.Items.IndexOf(name)
    End Sub

    ' Raises a mouse event of a control as the window system does.
    Private Shared Sub Raise(control As Control, method As String)
        ' The On... methods are protected, so reflection finds them among the non-public instance
        ' methods; calling one raises the event to the form's handlers.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Private Sub MakeFile(name As String, ParamArray lines As String())
        File.WriteAllLines(name, lines)
        ' Recorded only after the write succeeds, so Dispose deletes just the files that exist.
        madeFiles.Add(name)
    End Sub

    Private Shared Function Labels(form As Global.Language.Language) As String()
        Return {form.Lb1.Text, form.Lb2.Text, form.Lb3.Text, form.Lb4.Text}
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls this after each test, so every test starts from the same folder and registry
        ' value.
        For Each form As Form In forms
            form.Dispose()
        Next
        For Each name As String In madeFiles
            File.Delete(name)
        Next
        If saved IsNot Nothing Then
            Registry.SetValue(KeyName, "Language", saved)
        Else
            ' OpenSubKey gives Nothing once a test has deleted the whole key, and False lets
            ' DeleteValue pass when the value is already gone.
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(SubKey, True)
                If key IsNot Nothing Then key.DeleteValue("Language", False)
            End Using
        End If
    End Sub

    <Fact>
    Public Sub Start_OpensTheLanguageWindowWithItsIcon()
        Dim app As Object = Global.Language.My.MyProject.Application
        ' OnCreateMainForm sets MainForm as the program's start does, but no message loop is
        ' started, so the test keeps control.
        app.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Dim form As Form = app.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
        forms.Add(form)
        form.Show()

        Assert.IsType(Of Global.Language.Language)(form)
        Assert.Equal("Language", form.Text)
        ' The icon objects themselves are not comparable, so both are drawn to bitmaps and matched
        ' pixel by pixel.
        Using expected As Bitmap = Global.Language.My.Resources.language.ToBitmap(), shown As Bitmap = form.Icon.ToBitmap()
            Assert.Equal(expected.Size, shown.Size)
            For x As Integer = 0 To expected.Width - 1
                For y As Integer = 0 To expected.Height - 1
                    Assert.Equal(expected.GetPixel(x, y), shown.GetPixel(x, y))
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub List_HoldsVietNamThenEachTranslationBesideTheProgram()
        Dim form As Global.Language.Language = Open()

        ' Items holds objects, so they are cast to strings; the built-in entry comes first, then
        ' one entry per translation file, here only English.
        Assert.Equal({"Việt Nam", "English"}, form.CbBlang.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub List_SelectsVietNamWhenNothingIsSaved()
        ' First the value is missing, then the whole key (Windows gives Nothing for it).
        Registry.SetValue(KeyName, "Language", "English")
        ' The value is written first so that DeleteValue, which throws on a missing value, has
        ' something to remove while the key stays.
        Registry.CurrentUser.OpenSubKey(SubKey, True).DeleteValue("Language")
        Assert.Equal("Việt Nam", Open().CbBlang.SelectedItem)

        Registry.CurrentUser.DeleteSubKeyTree(SubKey)
        Assert.Equal("Việt Nam", Open().CbBlang.SelectedItem)
    End Sub

    <Fact>
    Public Sub Save_OkStoresTheChoiceAndTheNextLoadSelectsIt()
        ' Starting from the built-in choice makes the change to English visible in the registry.
        Registry.SetValue(KeyName, "Language", "Việt Nam")
        Dim form As Global.Language.Language = Open()
        Choose(form, "English")
        form.Butlangok.PerformClick()

        Assert.Equal("English", Registry.GetValue(KeyName, "Language", Nothing))
        Dim reopened As Global.Language.Language = Open()
        Assert.Equal("English", reopened.CbBlang.SelectedItem)
        ' The new window's Load reads the stored name, selects it, and the selection fills the
        ' labels from English.txt.
        Assert.Equal("Language : English", reopened.Lb1.Text)
    End Sub

    <Fact>
    Public Sub Choose_ShowsWhoMadeTheTranslation()
        Dim form As Global.Language.Language = Open()
        Choose(form, "English")

        Assert.Equal({"Language : English", "Translated by : English translator", "Webpage : http://www.example.com", "Email : translator@example.com"}, Labels(form))
    End Sub

    <Fact>
    Public Sub Choose_ReadsPastTheMarkerInAnyCase_ClosesAShortFile_AndIndexZeroReadsNoFile()
        ' Only a search that minds the letter case reaches the marker on the last line.
        MakeFile(Path.Combine(folder, "Test.txt"), "Heading", "[Translation]", "not shown",
                 "Language : Test{ENTER}Two", "Translated by : A{ENTER}B", "Webpage : w", "Email : e", "[TRANSLATION]")
        ' Its marker is on the first line, but after the skipped line only one line is left for
        ' the four labels.
        Dim shortFile As String = Path.Combine(folder, "Short.txt")
        MakeFile(shortFile, "[TRANSLATION]", "not shown", "Language : Short")
        Dim form As Global.Language.Language = Open()

        Choose(form, "Test")
        ' In Test.txt the first line that matches the marker ignoring case is the second; "not
        ' shown" is skipped, the next four lines fill the labels, and each {ENTER} becomes a line
        ' break.
        Assert.Equal({"Language : Test" & vbCrLf & "Two", "Translated by : A" & vbCrLf & "B", "Webpage : w", "Email : e"}, Labels(form))

        ' A file that ends too soon fails, but is closed again.
        Assert.Throws(Of NullReferenceException)(Sub() Choose(form, "Short"))
        ' FileShare.None only opens a file nobody else holds, so this fails if the form left its
        ' reader open.
        File.Open(shortFile, FileMode.Open, FileAccess.Write, FileShare.None).Close()

        ' There is no "Việt Nam.txt": reading one would throw.
        form.CbBlang.SelectedIndex = 0
        ' Index zero shows fixed text and empty webpage and email labels.
        Assert.Equal({"Language : Việt Nam", "My mother language", "", ""}, Labels(form))
    End Sub

    <Fact>
    Public Sub WebPageLabel_TurnsBlueUnderTheMouseAndBlackWhenItLeaves()
        Dim form As Global.Language.Language = Open()

        Raise(form.Lb3, "OnMouseEnter")
        Assert.Equal(Color.Blue, form.Lb3.ForeColor)
        Raise(form.Lb3, "OnMouseLeave")
        Assert.Equal(Color.Black, form.Lb3.ForeColor)
    End Sub

    <Fact>
    Public Sub WebPageClick_StartsTheTextAfterTheFirstColonWithoutSpaces()
        ' Mono cannot open a web address, but it starts an executable file.
        Dim script As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' The script appends one line here each time it runs, so the line count counts the
        ' launches.
        Dim ran As String = script & ".ran"
        madeFiles.Add(ran)
        MakeFile(script, "#!/bin/sh", "echo ran >> " & ran)
        ' The script must be executable before Process.Start can run it.
        Process.Start("chmod", "+x " & script).WaitForExit()
        ' A space after each slash, so "/tmp/x" becomes "/ tmp/ x"; only removing every space
        ' gives the path back.
        Dim spaced As String = script.Replace("/", "/ ")
        Dim form As Global.Language.Language = Open()

        ' The first text needs the part after the colon, the second has no colon and must be used
        ' whole.
        For Each text As String In {"Webpage :" & spaced, spaced}
            form.Lb3.Text = text
            Raise(form.Lb3, "OnClick")
        Next

        Dim deadline As Date = Now.AddSeconds(10)
        ' Launches run on their own, so the file is polled for up to ten seconds until both lines
        ' arrive.
        Do Until (File.Exists(ran) AndAlso File.ReadAllLines(ran).Length = 2) OrElse Now > deadline
            Thread.Sleep(100)
        Loop
        Assert.Equal({"ran", "ran"}, File.ReadAllLines(ran))
    End Sub

    <Fact>
    Public Sub Load_TrimsTheWorkingSetWithoutAMessageBox()
        Dim boxes As New List(Of String)
        ' A Forms timer ticks on the window thread, so it still runs while Load is showing
        ' something modal and can close it.
        Using closer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        ' ToList copies the open forms first, because closing one
                                        ' changes Application.OpenForms during the loop.
                                        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) Not TypeOf f Is Global.Language.Language).ToList()
                                            boxes.Add(box.Text)
                                            box.Close()
                                        Next
                                    End Sub
            closer.Start()
            Open()
        End Using

        ' An empty list means no form other than Language windows was open at any tick while the
        ' window opened.
        Assert.Empty(boxes)
    End Sub
End Class
