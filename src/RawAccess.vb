Imports System.Runtime.InteropServices

''' <summary>
''' Sector copying between a drive or file and an image file. The raw functions always work in
''' 512-byte sectors, so callers must pass 512 as the sector size or the image offsets will not
''' match the device offsets.
''' </summary>
Module RawAccess

'''''''WICHTIG!!!!!!!! USE at Your own risk!!!!!! Try the commands with an USB-Stick ***only*** 

'kernel32.dll
Private Enum FILE_ACCESS_RIGHTS As UInteger
    GENERIC_READ = &H80000000UI
    GENERIC_WRITE = &H40000000UI
End Enum
Private Enum FILE_FLAGS As UInteger
    WriteThrough = &H80000000UI
    Overlapped = &H40000000
    NoBuffering = &H20000000
    RandomAccess = &H10000000
    SequentialScan = &H8000000
    DeleteOnClose = &H4000000
    BackupSemantics = &H2000000
    PosixSemantics = &H1000000
    OpenReparsePoint = &H200000
    OpenNoRecall = &H100000
End Enum

Private Const INVALID_HANDLE_VALUE As Short = -1
Private Const OPEN_EXISTING As Short = 3
Private Const GENERIC_READ As Integer = &H80000000
Private Const GENERIC_WRITE As Integer = &H40000000
Private Const FILE_SHARE_READ As Short = &H1S
Private Const FILE_SHARE_WRITE As Short = &H2S
Private Const FILE_CURRENT As Short = &H1S
Private Const FILE_BEGIN As Short = &H0S

'kernel32.dll
<DllImport("kernel32.dll", EntryPoint:="CreateFile", SetLastError:=True)> _
Private Function CreateFile(ByVal fileName As String, _
ByVal access As FILE_ACCESS_RIGHTS, _
    ByVal share As IO.FileShare, _
ByVal securityAttributes As Integer, _
    ByVal creation As IO.FileMode, _
    ByVal flags As FILE_FLAGS, _
ByVal templateFile As IntPtr) As IntPtr
End Function

<DllImport("kernel32.dll", EntryPoint:="ReadFile")> _
Private Function ReadFile(ByVal hFile As Integer, _
                                                      ByVal Buffer() As Byte, _
                                                      ByVal nNumberOfBytesToRead As Integer, _
                                                        ByRef lpNumberOfBytesRead As Integer, _
                                                      ByVal lpOverlapped As Integer) As Integer
End Function


<DllImport("kernel32.dll", EntryPoint:="WriteFile")> _
Private Function WriteFile(ByVal hFile As Integer, _
                                                      ByVal Buffer() As Byte, _
                                                      ByVal nNumberOfBytesToWrite As Integer, _
                                                      ByRef lpNumberOfBytesWritten As Integer, _
                                                      ByVal lpOverlapped As Integer) As Integer
End Function

'kernel32.dll
Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

'kernel32.dll
Private Declare Function SetFilePointer Lib "kernel32" (ByVal hFile As Integer, _
                                                       ByVal lDistanceToMove As Integer, _
                                                       ByRef lpDistanceToMoveHigh As Integer, _
                                                       ByVal dwMoveMethod As Integer) As Integer
''' <summary>
''' One handle shared by reads and writes. It is opened on first use and reset to 0 after the last
''' sector, so every run must end with the last-sector flag set before a different operation starts.
''' </summary>
Public hDevice As Integer

''' <summary>
''' Carries each sector's bytes as a string of the same length, one character a byte (ISO-8859-1),
''' whatever the system's default encoding is; the image file takes the bytes themselves.
''' </summary>
Public ReadOnly SectorEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)

Public Function RAWRead(ByVal rDrive As String, ByVal SectorToRead As Integer, ByVal LastSectorToRead As Boolean) As String
    Dim MaxBuffer As Integer, Result As Integer, ByteCount As Integer
    Dim CharBuffer() As Byte
    Dim BytesRead As Integer

    MaxBuffer = 512
    ByteCount = 512

    ' A failed open leaves -1, which is below 1, so the next call tries to open again.
    If hDevice < 1 Then
        hDevice = CType(CreateFile(rDrive, FILE_ACCESS_RIGHTS.GENERIC_READ, IO.FileShare.Read, 0, IO.FileMode.Open, 0, IntPtr.Zero), Integer)
    End If
    If hDevice = INVALID_HANDLE_VALUE Then
        Throw New System.ComponentModel.Win32Exception()
    End If

    ' Byte offset is sector times 512, for example sector 3 starts at byte 1536. It goes in two
    ' halves: the low 32 bits (the shift drops the rest without overflow) and the high 32 bits.
    Dim OffsetHigh As Integer = SectorToRead >> 23
    Result = SetFilePointer(hDevice, SectorToRead << 9, OffsetHigh, FILE_BEGIN)

    ReDim CharBuffer(MaxBuffer - 1)

    Result = ReadFile(hDevice, CharBuffer, UBound(CharBuffer) + 1, BytesRead, 0)
    ' A failed read, or one past the end of the source, is an error and not a zero-filled sector.
    If Result = 0 Or BytesRead < ByteCount Then
        CloseHandle(hDevice)
        hDevice = 0
        Throw New IO.IOException()
    End If
    ' The sector's bytes are carried as a string; rawwrite turns them back into bytes with the
    ' same encoding.
    RAWRead = SectorEncoding.GetString(CharBuffer)

    If LastSectorToRead = True Then
        CloseHandle(hDevice)
        hDevice = 0
    End If
End Function

Public Function rawwrite(ByVal rDrive As String, ByVal SectorToWrite As Integer, ByVal writestring As String, ByVal LastSectorToWrite As Boolean) As Short

    Dim ByteCounts As Integer
    Dim charBuffer() As Byte

    Dim bytesWritten As Integer

    ByteCounts = 512
    charBuffer = SectorEncoding.GetBytes(writestring)
    ' The write always sends 512 bytes; a shorter writestring is padded with zeros.
    ReDim Preserve charBuffer(ByteCounts - 1)

    If hDevice < 1 Then hDevice = CType(CreateFile(rDrive, FILE_ACCESS_RIGHTS.GENERIC_WRITE, IO.FileShare.None, IntPtr.Zero, IO.FileMode.Open, 0, IntPtr.Zero), Integer)
    If hDevice = INVALID_HANDLE_VALUE Then
        Throw New System.ComponentModel.Win32Exception()
    End If
    ' The byte offset in two halves, as in RAWRead.
    Dim OffsetHigh As Integer = SectorToWrite >> 23
    Dim tsuccess As Integer = SetFilePointer(hDevice, SectorToWrite << 9, OffsetHigh, FILE_BEGIN)

    tsuccess = WriteFile(hDevice, charBuffer, ByteCounts, bytesWritten, 0)
    If tsuccess = 0 Or bytesWritten < ByteCounts Then
        CloseHandle(hDevice)
        hDevice = 0
        Throw New IO.IOException()
    End If

    ' Bytes written.
    rawwrite = CShort(bytesWritten)
    If LastSectorToWrite = True Then
        CloseHandle(hDevice)
        hDevice = 0
    End If

End Function

Sub SektorLesen(ByVal Laufwerk_oder_Datei As String, _
                ByVal StartSektor As Integer, ByVal EndeSektor As Integer, _
                ByVal Größe_Pro_Sektor As Integer, _
                ByVal SpeichernNach As String)
    'Datei/Laufwerk Ab Sektor bis Sektor lesen (z.b sektorweise lesen)
    'Alle Einträge in Bytes
    Dim b As Integer
    Dim File As Integer

    File = FreeFile()

    FileOpen(File, SpeichernNach, OpenMode.Binary, OpenAccess.Write)

    ' The handle is closed when the loop reaches EndeSektor, or by Finally when an error stops it.
    ' If StartSektor is greater than EndeSektor, nothing is opened.
    Try
        For b = StartSektor To EndeSektor
            My.Application.DoEvents()

            If b < EndeSektor Then
                ' FilePut positions start at 1, for example sector 2 at 512 bytes goes to position
                ' 1025.
                FilePut(File, SectorEncoding.GetBytes(RAWRead(Laufwerk_oder_Datei, b, False)), CLng(b) * Größe_Pro_Sektor + 1)
            End If

            If b >= EndeSektor Then
                FilePut(File, SectorEncoding.GetBytes(RAWRead(Laufwerk_oder_Datei, b, True)), CLng(b) * Größe_Pro_Sektor + 1)
            End If

        Next b
    Finally
        FileClose(File)
        If hDevice > 0 Then
            CloseHandle(hDevice)
            hDevice = 0
        End If
    End Try

End Sub

Sub SektorSchreiben(ByVal Laufwerk_oder_Datei As String, _
                ByVal StartSektor As Integer, ByVal EndeSektor As Integer, _
                ByVal Größe_Pro_Sektor As Integer, _
                ByVal LesenVon As String)
    'Datei/Laufwerk Lesen, Ab Sektor bis Sektor schreiben
    'Alle Einträge in Bytes

    Dim b As Integer
    Dim File As Integer

    Dim puffer As String
    Dim Sektor(Größe_Pro_Sektor - 1) As Byte

    File = FreeFile()
    FileOpen(File, LesenVon, OpenMode.Binary, OpenAccess.Read)

    Try
        For b = StartSektor To EndeSektor
            My.Application.DoEvents()
            FileGet(File, Sektor, CLng(b) * Größe_Pro_Sektor + 1)
            puffer = SectorEncoding.GetString(Sektor)

            If b < EndeSektor Then
                Debug.Print(rawwrite(Laufwerk_oder_Datei, b, puffer, False))
            End If

            If b >= EndeSektor Then
                Debug.Print(rawwrite(Laufwerk_oder_Datei, b, puffer, True))
            End If
        Next b
    Finally
        FileClose(File)
        If hDevice > 0 Then
            CloseHandle(hDevice)
            hDevice = 0
        End If
    End Try

End Sub

End Module
