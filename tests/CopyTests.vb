Imports System.IO
Imports System.Windows.Forms
Imports BootDisk2BootStick
Imports Xunit

' Jobs 2 and 3 through Form1's own handlers, on the kernel32 stand-in (stubs/kernel32.c): drive X
' is the file X.img in the folder BOOTDISK_DRIVES. The test answers the dialogs.
Public Class CopyTests

    Private ReadOnly Drives As String = Environment.GetEnvironmentVariable("BOOTDISK_DRIVES")

    Private Function DriveFile(ByVal letter As String) As String
        Return Path.Combine(Drives, letter & ".img")
    End Function

    ' A floppy's 1,474,560 bytes, holding every byte value from 0 to 255.
    Private Function FloppyBytes() As Byte()
        Dim bytes(1474559) As Byte
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = CByte((i * 7 + i \ 256) Mod 256)
        Next
        Return bytes
    End Function

    ' Clicks, from the dialogs' own message loop, each button named in buttons in turn, as soon
    ' as a shown window holds it.
    Private Sub Answer(ByVal ParamArray buttons() As String)
        Dim clicked As Integer = 0
        Dim timer As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler timer.Tick, Sub()
                                   For Each shown As Form In Application.OpenForms
                                       Dim button As Button = FindButton(shown, buttons(clicked))
                                       If shown.Visible AndAlso button IsNot Nothing Then
                                           clicked += 1
                                           If clicked = buttons.Length Then timer.Dispose()
                                           button.PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
    End Sub

    Private Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text = text Then Return CType(child, Button)
            Dim found As Button = FindButton(child, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ReadingAFloppySavesAnEqualImage()
        File.WriteAllBytes(DriveFile("A"), FloppyBytes())
        Dim image As String = Path.Combine(Drives, "saved.img")
        Using form As Form1 = FormTests.Start("en")
            form.ReadQuelle.Items.Add("A:\ " & Global.BootDisk2BootStick.My.Resources.Drive)
            form.ReadQuelle.SelectedIndex = 0
            form.SaveFileDialog1.FileName = image
            Answer("Save")
            form.DiskImageSpeichernToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(FloppyBytes(), File.ReadAllBytes(image))
    End Sub

    ' Writes the image file onto the stick E, answering the warning by clicking button.
    Private Sub WriteImageOntoStick(ByVal button As String)
        Dim image As String = Path.Combine(Drives, "source.img")
        File.WriteAllBytes(image, FloppyBytes())
        File.WriteAllBytes(DriveFile("E"), New Byte(1474559) {})
        Using form As Form1 = FormTests.Start("en")
            form.WriteZiel.Items.Add("E:\ STICK")
            form.WriteZiel.SelectedIndex = 0
            form.OpenFileDialog1.FileName = image
            Answer("Open", button)
            form.ToolStripButton1.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub WritingAnImageCopiesItOntoTheStick()
        WriteImageOntoStick("OK")
        Assert.Equal(FloppyBytes(), File.ReadAllBytes(DriveFile("E")))
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "BootMBR.BIN")))
    End Sub

    <Fact>
    Public Sub CancelAtTheWarningLeavesTheStickUntouched()
        WriteImageOntoStick("Cancel")
        Assert.Equal(New Byte(1474559) {}, File.ReadAllBytes(DriveFile("E")))
    End Sub

    ' A drive that cannot be opened, or a source that ends before the sector, raises an error
    ' instead of giving an empty or zero-filled sector, and the handle is released.
    <Fact>
    Public Sub FailedOpensAndReadsRaiseErrors()
        Assert.Throws(Of System.ComponentModel.Win32Exception)(Sub() RawAccess.RAWRead("\\.\Q:", 0, True))
        Assert.Throws(Of System.ComponentModel.Win32Exception)(Sub() RawAccess.rawwrite("\\.\Q:", 0, Space(512), True))
        File.WriteAllBytes(DriveFile("A"), New Byte(999) {})
        Assert.Throws(Of IOException)(Sub() RawAccess.RAWRead("\\.\A:", 2, False))
        Assert.Equal(0, RawAccess.hDevice)
    End Sub

    ' A sector past 16 MiB and 2 GiB, as on any larger stick, written from an image and read back
    ' into a copy; the files are sparse.
    <Fact>
    Public Sub SectorsBeyond2GiBAreWrittenAndRead()
        Const Sector As Integer = 4194304
        Dim image As String = Path.Combine(Drives, "large.img")
        Dim stick As String = Path.Combine(Drives, "stick.img")
        Dim copy As String = Path.Combine(Drives, "copy.img")
        Dim data(511) As Byte
        Dim read(511) As Byte
        Array.Copy(FloppyBytes(), data, 512)
        Using stream As New FileStream(image, FileMode.Create)
            stream.Position = Sector * 512L
            stream.Write(data, 0, 512)
        End Using
        File.WriteAllBytes(stick, New Byte() {})
        RawAccess.SektorSchreiben(stick, Sector, Sector, 512, image)
        RawAccess.SektorLesen(stick, Sector, Sector, 512, copy)
        Using stream As New FileStream(copy, FileMode.Open)
            stream.Position = Sector * 512L
            stream.Read(read, 0, 512)
        End Using
        Assert.Equal(data, read)
    End Sub

End Class
