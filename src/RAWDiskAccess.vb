Module RAWDiskAccess
#Region " API Constants "
    Const INVALID_HANDLE_VALUE As Short = -1
    Const OPEN_EXISTING As Short = 3
    Const GENERIC_READ As Integer = &H80000000
    Const GENERIC_WRITE As Integer = &H40000000

    Const FILE_SHARE_READ As Short = 1
    Const FILE_SHARE_WRITE As Short = 2

    Const FILE_CURRENT As Short = 1
    Const FILE_BEGIN As Short = 0
#End Region

#Region " APIs "
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" _
    (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer,
     ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Short,
     ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer,
     ByVal hTemplateFile As Integer) As Integer

    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Private Declare Function SetFilePointer Lib "kernel32" (ByVal hFile As Integer, ByVal lDistanceToMove As Integer, ByRef lpDistanceToMoveHigh As Integer, ByVal dwMoveMethod As Integer) As Integer
    Private Declare Function ReadFile Lib "kernel32" (ByVal hFile As Integer, ByRef lpBuffer As Byte, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Private Declare Function WriteFile Lib "kernel32" (ByVal hFile As Integer, ByRef lpBuffer As Byte, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As Byte, ByRef Source As Byte, ByVal Length As Integer)

#End Region

#Region " Public functions "
    ''' <summary>
    ''' Handle shared by reads and writes. It stays open between calls and is 0 when closed, so the
    ''' next call reopens the device.
    ''' </summary>
    Public hDevice As Integer

    ''' <summary>
    ''' Reads the 512-byte sector at byte offset SectorToRead * 512 (sector 3 starts at byte 1536)
    ''' and returns it as a string in RawAccess.SectorEncoding. Raises an error if the device
    ''' cannot be opened or the sector cannot be read.
    ''' </summary>
    Public Function RAWRead(ByVal rDrive As String, ByVal SectorToRead As Integer, ByVal LastSectorToRead As Boolean) As String

        'Variables used by this function
        Dim bhi As Integer
        Dim strWork As String
        Dim bBFromC As Byte()
        Dim bWorksheet As Byte()
        Dim lByteOffset As Integer
        Dim lBytesRead As Integer    'number of bytes read
        Dim lngMove As Integer
        Dim lngSectorSize As Integer
        Dim intTo As Integer

        'initialize
        strWork = Nothing
        lByteOffset = 0

        lngMove = SectorToRead  'Set Minimum and maximum of Sector to Read
        intTo = 512
        lngSectorSize = 512     'Size of one Disk sector
        'this program uses 512 bytes/sector

        If hDevice < 1 Then

            'open the disk using CreateFile API
            hDevice = CreateFile(rDrive, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, OPEN_EXISTING, 0, 0)
            'if unsuccesful, hDevice=INVALID_HANDLE_VALUE =-1

        End If

        ' A failed open leaves hDevice at -1, which is below 1, so the next call tries to open the
        ' device again.
        If hDevice = INVALID_HANDLE_VALUE Then Throw New System.ComponentModel.Win32Exception()

        'position the record pointer
        'by moving the ownly The pointer may only be moved in sector size multiples.

        ' The byte offset SectorToRead * 512 in two halves: the low 32 bits (the shift drops the rest
        ' without overflow) and the high 32 bits in bhi.
        bhi = SectorToRead >> 23
        SetFilePointer(hDevice, SectorToRead << 9, bhi, FILE_BEGIN)

        'allocate the buffer
        ReDim bBFromC(0 To intTo - 1)
        'allocate the worksheet
        ReDim bWorksheet(0 To lngSectorSize - 1)

        'read Windows prefetched sector data into worksheet
        ' A failed read, or one past the end of the disk, is an error and not a zero-filled sector.
        If ReadFile(hDevice, bWorksheet(0), UBound(bWorksheet) + 1, lBytesRead, 0) = 0 Or lBytesRead < intTo Then
            CloseHandle(hDevice)
            hDevice = 0
            Throw New IO.IOException()
        End If

        'copy data to buffer
        CopyMemory(bBFromC(0), bWorksheet(0), intTo)

        'convert to string
        strWork = RawAccess.SectorEncoding.GetString(bBFromC)

        ' As long as the next block is not executed the handle remains open
        ' By doing so
        '   a. I don't need to reopen the disk with the next sector read
        '   b. If I save the handle and start the RAWDiskAccess class on a new
        '      session, Windows prefetch won't catch up for a couple of seconds
        '   c. This technique reduces time more than 1,000 times!!!

        If LastSectorToRead Then
            ' The handle is closed only when the caller marks the last sector; any other call
            ' leaves it open for reuse.
            CloseHandle(hDevice)
            hDevice = 0
        End If

        'return value
        Return (strWork)

    End Function

    ''' <summary>
    ''' Returns the number of bytes written. Raises an error if the device cannot be opened or the
    ''' write fails.
    ''' </summary>
    Function rawwrite(ByVal rDrive As String, ByVal SectorToWrite As Integer, ByVal writestring As String, ByVal LastSectorToWrite As Boolean) As Short
        'Variables used by this function
        Dim strWork As String
        Dim bDToC As Byte()
        Dim bWorksheet As Byte()
        Dim lByteOffset As Integer
        Dim lBytesWritten As Integer    'number of bytes to be written
        Dim lngMove As Integer
        Dim lngSectorSize As Integer
        Dim bnum, holdmove As Integer
        'initialize
        strWork = Nothing
        lByteOffset = 0

        'NOTES:
        '1. We did not break up the drive/sector to write into an array
        '2. This is because Windows save much latter the changes made to the
        '   sector buffer. WE NEED IT NOW!!
        '3. Before the function executes, the buffer must be loaded/initialized
        '   with prior sector information

        'if device handle=0 then we need to open the device to the device
        'this step is not necessary but it saves time
        'so we don't need to open it again and again because ReadFile
        'does not close the handle
        bDToC = RawAccess.SectorEncoding.GetBytes(writestring)

        lngMove = SectorToWrite 'Set Lowerbounds and Upperbounds
        lngSectorSize = 512
        lBytesWritten = 512


        ' A handle left open by RAWRead is reused here as it is, with its read and write access.
        If hDevice < 1 Then
            'open the disk using CreateFile API
            hDevice = CreateFile(rDrive, GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, OPEN_EXISTING, 0, 0)
        End If

        'check for handle errors
        If hDevice = INVALID_HANDLE_VALUE Then Throw New System.ComponentModel.Win32Exception()

        'Allocate the worksheet
        ReDim bWorksheet(0 To lBytesWritten - 1)

        'Copy the 0 frag sector to the worksheet; a shorter sector leaves zeros at its end
        CopyMemory(bWorksheet(0), bDToC(0), Math.Min(bDToC.Length, lBytesWritten))


        'Position the Sector Record
        'NOTE:
        'This is the only function you call to access a specific disk
        'offset. The sector can be moved only in sector byte size
        'multiples
        'The byte offset in two halves, as in RAWRead
        holdmove = SectorToWrite >> 23
        SetFilePointer(hDevice, SectorToWrite << 9, holdmove, FILE_BEGIN)

        'Write the worksheet to the Sector Record
        If WriteFile(hDevice, bWorksheet(0), lBytesWritten, bnum, 0) = 0 Or bnum < lBytesWritten Then
            CloseHandle(hDevice)
            hDevice = 0
            Throw New IO.IOException()
        End If

        'update result status
        rawwrite = bnum

        If LastSectorToWrite Then
            CloseHandle(hDevice)
            hDevice = 0
        End If

    End Function

    ''' <summary>
    ''' Device reads are always 512 bytes; Größe_Pro_Sektor only sets where each sector lands in the
    ''' output file.
    ''' </summary>
    Public Sub SektorLesen(ByVal Laufwerk_oder_Datei As String, ByVal StartSektor As Integer, ByVal EndeSektor As Integer, ByVal Größe_Pro_Sektor As Integer, ByVal SpeichernNach As String)
        Dim Dateinummer As Integer
        Dim Zähler As Integer


        Dateinummer = FreeFile()
        ' Each sector goes to file position Zähler * Größe_Pro_Sektor + 1, because FilePut
        ' positions are 1-based. With StartSektor 2 and size 512, the first record starts at byte
        ' 1025, leaving the bytes before it unwritten.
        FileOpen(Dateinummer, SpeichernNach, OpenMode.Binary, OpenAccess.Write)

        Try
            For Zähler = StartSektor To EndeSektor
                ' Keeps the form responsive during long sector loops.
                My.Application.DoEvents()
                If Zähler < EndeSektor Then
                    FilePut(Dateinummer, RawAccess.SectorEncoding.GetBytes(RAWRead(Laufwerk_oder_Datei, Zähler, False)), (CLng(Zähler) * Größe_Pro_Sektor) + 1)
                End If
                ' Only the final sector passes True, so the device handle is closed once, after the
                ' last read; an error that stops the loop closes it in Finally.
                If Zähler >= EndeSektor Then
                    FilePut(Dateinummer, RawAccess.SectorEncoding.GetBytes(RAWRead(Laufwerk_oder_Datei, Zähler, True)), (CLng(Zähler) * Größe_Pro_Sektor) + 1)
                End If
            Next Zähler
        Finally
            FileClose(Dateinummer)
            If hDevice > 0 Then
                CloseHandle(hDevice)
                hDevice = 0
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads each sector from the image at the same offset SektorLesen wrote it to, so the image
    ''' must use that layout.
    ''' </summary>
    Public Sub SektorSchreiben(ByVal Laufwerk_oder_Datei As String, ByVal StartSektor As Integer, ByVal EndeSektor As Integer, ByVal Größe_Pro_Sektor As Integer, ByVal LesenVon As String)
        Dim Dateinummer As Integer
        Dim Zähler As Integer
        Dim StringSektor As String
        Dim Sektor(Größe_Pro_Sektor - 1) As Byte

        Dateinummer = FreeFile()
        FileOpen(Dateinummer, LesenVon, OpenMode.Binary, OpenAccess.Read)

        ' FileGet fills as many bytes as the array holds, so the buffer is sized to one sector.
        Try
            For Zähler = StartSektor To EndeSektor
                My.Application.DoEvents()
                FileGet(Dateinummer, Sektor, (CLng(Zähler) * Größe_Pro_Sektor) + 1, False)
                StringSektor = RawAccess.SectorEncoding.GetString(Sektor)
                If Zähler < EndeSektor Then
                    Debug.Print(rawwrite(Laufwerk_oder_Datei, Zähler, StringSektor, False))
                End If
                If Zähler >= EndeSektor Then
                    Debug.Print(rawwrite(Laufwerk_oder_Datei, Zähler, StringSektor, True))
                End If

            Next Zähler
        Finally
            FileClose(Dateinummer)
            If hDevice > 0 Then
                CloseHandle(hDevice)
                hDevice = 0
            End If
        End Try

    End Sub

#End Region


End Module
