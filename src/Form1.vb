''' <summary>
''' Copies raw disk sectors and lets the user pick the interface language. On load, drives A: and B:
''' fill both source lists and every other removable drive fills the target list. A write either
''' copies an image file or reads the chosen floppy to a temporary file, then writes that file to
''' the target device. Saving an image copies the floppy to a file one sector at a time. The
''' language code is kept in the registry and applied as the UI culture in the constructor, so a
''' change takes effect on the next start.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sDrive As String = My.Resources.Drive

        SelectLang()
        '************* Alle aktiven Laufwerke *****************
        Dim DriveArray() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives()
        Dim Laufwerk As System.IO.DriveInfo
        Dim label As String = Nothing
        ' Only removable drives are listed; A: and B: are also listed under the localized drive
        ' caption.
        For Each Laufwerk In DriveArray
            If Laufwerk.DriveType = IO.DriveType.Removable Then
                If Laufwerk.Name = "A:\" Or Laufwerk.Name = "B:\" Then
                    WriteQuelle.Items.Add(Laufwerk.Name & " " & sDrive)
                    ReadQuelle.Items.Add(Laufwerk.Name & " " & sDrive)
                Else
                    ' VolumeLabel throws when no medium is inserted; the drive is still listed, with
                    ' no label.
                    label = Nothing
                    Try
                        label = Laufwerk.VolumeLabel
                    Catch ex As Exception

                    End Try
                    WriteZiel.Items.Add(Laufwerk.Name & " " & label)
                End If
            End If
        Next
        WriteQuelle.SelectedIndex = 0
        ' The read list is selected only when it has entries, and the target list only when it has
        ' entries.
        If ReadQuelle.Items.Count = 0 Then
        Else
            ReadQuelle.SelectedIndex = 0
        End If
        If WriteZiel.Items.Count = 0 Then
            Exit Sub
        End If
        WriteZiel.SelectedIndex = 0
    End Sub

    Private Sub StartWrite()
        Dim sWarning1a As String = My.Resources.Warning1a
        Dim sWarning1b As String = My.Resources.Warning1b
        Dim sDrive As String = My.Resources.Drive
        Dim sWinTEMP As String = My.Computer.FileSystem.SpecialDirectories.Temp
        Dim Quelle As String = Nothing

        Dim msg As MsgBoxStyle
        ' DefaultButton2 makes Cancel the default, so pressing Enter at the warning aborts the
        ' write.
        msg = MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2

        ' The device path uses the first character of the target entry, so "E:\ STICK" becomes
        ' "\\.\E:".
        Dim Ziel As String = "\\.\" & Mid(WriteZiel.Text, 1, 1) & ":"

        ' Image entries are recognised by their displayed text. Any other entry is taken as a
        ' drive, and its first two characters form the device path, e.g. "A:\ ..." gives "\\.\A:".
        If WriteQuelle.Text = "Floppy Disk-Image" Or WriteQuelle.Text = "Von Floppy Disk Image lesen" Then
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Quelle = OpenFileDialog1.FileName
            Else
                Exit Sub
            End If
        Else
            Quelle = "\\.\" & WriteQuelle.Text.Substring(0, 2)
        End If

        If MsgBox(sWarning1a & vbNewLine & sWarning1b, msg) = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ToolStripProgressBar1.Value = 20
        ' Sectors 0 to 2879 make 2880 sectors of 512 bytes, 1,474,560 bytes, passed through a
        ' temporary file in the Windows temp folder.
        RawAccess.SektorLesen(Quelle, 0, 2879, 512, sWinTEMP & "\BootMBR.BIN")
        ToolStripProgressBar1.Value = 40
        RawAccess.SektorSchreiben(Ziel, 0, 2879, 512, sWinTEMP & "\BootMBR.BIN")
        ToolStripProgressBar1.Value = 60
        My.Computer.FileSystem.DeleteFile(sWinTEMP & "\BootMBR.BIN")
        ToolStripProgressBar1.Value = 100
        ' The bar is reset at once, so 100 shows only for a moment.
        ToolStripProgressBar1.Value = 0
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ausführen.OpenURL("http://www.zalrelor.example")


    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        StartWrite()

    End Sub
    '###################### Sub Sprache Auswählen ############################

    Sub SelectLang()
        ' An unknown or missing value leaves the selection unchanged. Setting SelectedIndex raises
        ' SelectedValueChanged, which writes the same code back.
        Dim sprache As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BootDisk2BootStick", "Sprache", Nothing)

        Select Case sprache
            Case "de"
                ComboBox1.SelectedIndex = 0

            Case "en"
                ComboBox1.SelectedIndex = 1

            Case Else

        End Select


    End Sub


    Private Sub DiskImageSpeichernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiskImageSpeichernToolStripMenuItem.Click

        Dim dateinummer As Integer = FreeFile()
        Dim SpeicherPfad As String = Nothing
        Dim Anfang As Integer = 0
        ' Ende sets both the last sector read and the progress maximum, so the bar value equals
        ' the sector index.
        Dim Ende As Integer = 2879
        Dim SektorSize As Integer = 512
        Dim Laufwerk As String = "\\.\" & Mid(ReadQuelle.Text, 1, 1) & ":"

        ProgressBar1.Maximum = Ende
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SpeicherPfad = SaveFileDialog1.FileName
        Else
            Exit Sub
        End If
        FileOpen(dateinummer, SpeicherPfad, OpenMode.Binary, OpenAccess.Write)

        Try
            For i As Integer = Anfang To Ende
                ProgressBar1.Value = i
                ' DoEvents lets the form repaint during the read loop.
                My.Application.DoEvents()

                If i < Ende Then
                    ' FilePut positions are 1-based, so sector i starts at byte i*512+1, e.g.
                    ' sector 1 at byte 513.
                    FilePut(dateinummer, RawAccess.SectorEncoding.GetBytes(RawAccess.RAWRead(Laufwerk, i, False)), i * SektorSize + 1, False)
                End If

                If i >= Ende Then
                    ' Only the final sector, i = 2879, is read with the third argument True.
                    FilePut(dateinummer, RawAccess.SectorEncoding.GetBytes(RawAccess.RAWRead(Laufwerk, i, True)), i * SektorSize + 1, False)
                End If

            Next i
        Finally
            ' A failed read raises an error; the image file is closed all the same.
            FileClose(dateinummer)
        End Try
        ProgressBar1.Value = 0
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        ausführen.OpenURL("https://www.paypal.com/cgi-bin/webscr?cmd=_xclick&business=info%40boodaa%2eexample&item_name=Spende%20f%c3%bcr%20ZalreLorLabs&amount=5%2e00&no_shipping=0&no_note=1&tax=0&currency_code=EUR&lc=DE&bn=PP%2dDonationsBF&charset=UTF%2d8")
    End Sub

    Private Sub ComboBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedValueChanged
        ' The code is stored for the next start, because the UI culture is set only in the
        ' constructor. Texts other than the two listed are ignored.
        Dim sprache As String = ComboBox1.Text

        Select Case sprache
            Case "Deutsch"
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BootDisk2BootStick", "Sprache", "de")

            Case "Englisch"
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BootDisk2BootStick", "Sprache", "en")

            Case Else

        End Select

    End Sub
    Public Sub New()
        MyBase.New()
        Dim sprache As String
        sprache = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BootDisk2BootStick", "Sprache", Nothing))

        ' In VB, an empty string also equals Nothing, so a missing or empty value falls back to
        ' "en" and is saved.
        If sprache = Nothing Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BootDisk2BootStick", "Sprache", "en")
            sprache = "en"
        End If

        ' The culture is set before InitializeComponent, so the designer's localized resources and
        ' later My.Resources lookups use the chosen language.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sprache)
        InitializeComponent()
    End Sub

End Class
