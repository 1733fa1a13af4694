Imports System.Windows.Forms
Imports BootDisk2BootStick
Imports Microsoft.Win32
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Jobs 1, 4 and 5: the start, the language choice and the About links.
Public Class FormTests

    ''' <summary>
    ''' Starts a fresh Form1 with a chosen stored language and checks the texts, the registry value
    ''' written on start and on language change, and the URLs the About links open. Start wipes the
    ''' per-user key first, so each test sees only the language it asks for. The assembly attribute
    ''' runs tests one at a time because they share that key and the XDG_OPEN_LOG variable.
    ''' </summary>
    Private Const Key As String = "HKEY_CURRENT_USER\Software\BootDisk2BootStick"

    ' Starts Form1 as My.Application does, with language stored (Nothing: none).
    Friend Shared Function Start(ByVal language As String) As Form1
        ' The False argument lets the delete pass quietly when the key does not exist yet.
        Registry.CurrentUser.DeleteSubKeyTree("Software\BootDisk2BootStick", False)
        If language IsNot Nothing Then Registry.SetValue(Key, "Sprache", language)
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub StartWithoutLanguageStoresEnglish()
        Using form As Form1 = Start(Nothing)
            Assert.Equal("en", Registry.GetValue(Key, "Sprache", Nothing))
            Assert.Equal("Read floppy", form.TabPage1.Text)
            Assert.Equal("Floppy Disk-Image", form.WriteQuelle.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithGermanShowsGermanTexts()
        Using form As Form1 = Start("de")
            Assert.Equal("Diskette lesen", form.TabPage1.Text)
            Assert.Equal("Von Floppy Disk Image lesen", form.WriteQuelle.Text)
            Assert.Equal("Deutsch", form.ComboBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingALanguageStoresIt()
        Using form As Form1 = Start("en")
            ' Setting SelectedIndex raises the change handler, which writes the code: index 0
            ' stores "de" and index 1 stores "en", as asserted below.
            form.ComboBox1.SelectedIndex = 0
            Assert.Equal("de", Registry.GetValue(Key, "Sprache", Nothing))
            form.ComboBox1.SelectedIndex = 1
            Assert.Equal("en", Registry.GetValue(Key, "Sprache", Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub LinksHandTheirUrlToTheBrowser()
        Dim log As String = IO.Path.GetTempFileName()
        ' On Unix, OpenURL hands the URL to xdg-open, and this variable names the file that
        ' receives the logged line.
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", log)
        Using form As Form1 = Start("en")
            Assert.Equal("http://www.zalrelor.example", Click(form.LinkLabel1, log))
            Assert.StartsWith("https://www.paypal.com/cgi-bin/webscr?cmd=_xclick&", Click(form.LinkLabel2, log))
        End Using
    End Sub

    ' Clicks link as a user does and returns the line that the browser stand-in then logs.
    Private Function Click(ByVal link As LinkLabel, ByVal log As String) As String
        IO.File.WriteAllText(log, "")
        ' OnLinkClicked is protected, so reflection raises LinkClicked with the first link, as a
        ' real click does.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        ' The browser runs as a separate process, so the log is polled up to 100 times at 100 ms,
        ' about ten seconds.
        For tries As Integer = 1 To 100
            If IO.File.ReadAllText(log) <> "" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return IO.File.ReadAllText(log).TrimEnd()
    End Function

End Class
