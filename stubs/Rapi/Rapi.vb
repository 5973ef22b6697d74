Imports System.Runtime.InteropServices
' Stand-in for the field controller's RAPI link (rapi.dll and ceutil.dll of Windows CE / Windows
' Mobile), which cannot be had here: a folder stands for the device's file system. Its root is named
' by the environment variable CARTELLA_PERIFERICA; with no root (or a missing folder) no device is
' connected. Device paths ("Program Files\GeoGis\Jobs\a.gps", with or without a leading "\") map
' under the root; names match without regard to case, as on the device.
' It is built into USBConnection in place of the P/Invoke declarations, which ModuloUSB.vb keeps
' under "#If RAPI" (a Mono <dllmap> cannot turn rapi.dll into managed code, and this way no call
' site changes). Only the functions the part calls are here, with the same names and signatures.
Friend Module Rapi

    Private Const ERROR_FILE_NOT_FOUND As Integer = 2
    Private Const ERROR_PATH_NOT_FOUND As Integer = 3
    Private Const ERROR_INVALID_HANDLE As Integer = 6
    Private Const ERROR_DEVICE_NOT_CONNECTED As Integer = 1167
    Private Const FILE_ATTRIBUTE_DIRECTORY As Integer = 16

    Private UltimoErrore As Integer
    Private UltimoHandle As Integer
    Private ReadOnly Aperti As New Dictionary(Of Integer, IO.FileStream)

    ''' <summary>
    ''' The device's root folder, or Nothing when no device is connected.
    ''' </summary>
    Private Function Radice() As String
        Dim r As String = Environment.GetEnvironmentVariable("CARTELLA_PERIFERICA")
        If r = "" OrElse Not IO.Directory.Exists(r) Then Return Nothing
        Return r
    End Function

    ''' <summary>
    ''' The PC path of a device path: each part is matched to an existing entry without regard to
    ''' case, or taken as written.
    ''' </summary>
    Private Function Percorso(ByVal radiceCe As String, ByVal fileCe As String) As String
        Dim p As String = radiceCe
        For Each parte As String In fileCe.Split(New Char() {"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim trovato As String = Nothing
            If IO.Directory.Exists(p) Then trovato = IO.Directory.GetFileSystemEntries(p).FirstOrDefault(Function(v) String.Equals(IO.Path.GetFileName(v), parte, StringComparison.OrdinalIgnoreCase))
            p = If(trovato, IO.Path.Combine(p, parte))
        Next
        Return p
    End Function

    Public Function CeGetDeviceId() As Integer
        Return If(Radice() Is Nothing, 0, 1)
    End Function

    Public Function CeRapiInit() As Integer
        Return If(Radice() Is Nothing, E_FAIL, 0)
    End Function

    Public Function CeGetLastError() As Integer
        Return UltimoErrore
    End Function

    ''' <summary>
    ''' The entries of a folder that match the pattern's last part ("*.*" is every entry), as an
    ''' array of CE_FIND_DATA (name and folder attribute) in unmanaged memory, which the caller frees
    ''' with CeRapiFreeBuffer.
    ''' </summary>
    Public Function CeFindAllFiles(ByVal szPath As String, ByVal dwFlags As Integer, ByRef lpdwFoundCount As Integer, ByRef ppFindDataArray As IntPtr) As Integer
        lpdwFoundCount = 0
        ppFindDataArray = IntPtr.Zero
        Dim r As String = Radice()
        If r Is Nothing Then UltimoErrore = ERROR_DEVICE_NOT_CONNECTED : Return 0
        Dim i As Integer = szPath.LastIndexOf("\"c)
        Dim cartella As String = Percorso(r, szPath.Substring(0, i + 1))
        Dim modello As String = szPath.Substring(i + 1).ToLower
        If Not IO.Directory.Exists(cartella) Then UltimoErrore = ERROR_PATH_NOT_FOUND : Return 0
        Dim trovati As New List(Of CE_FIND_DATA)
        For Each voce As String In IO.Directory.GetFileSystemEntries(cartella)
            Dim nome As String = IO.Path.GetFileName(voce)
            If modello <> "*.*" AndAlso Not nome.ToLower Like modello Then Continue For
            Dim ff As New CE_FIND_DATA With {.cFileName = nome}
            If (dwFlags And FAF_ATTRIBUTES) <> 0 Then ff.dwFileAttributes = If(IO.Directory.Exists(voce), FILE_ATTRIBUTE_DIRECTORY, FILE_ATTRIBUTE_NORMAL)
            trovati.Add(ff)
        Next
        Dim passo As Integer = Marshal.SizeOf(GetType(CE_FIND_DATA))
        If trovati.Count > 0 Then ppFindDataArray = Marshal.AllocHGlobal(passo * trovati.Count)
        For k As Integer = 0 To trovati.Count - 1
            Marshal.StructureToPtr(trovati(k), ppFindDataArray + k * passo, False)
        Next
        lpdwFoundCount = trovati.Count
        Return 1
    End Function

    Public Function CeRapiFreeBuffer(ByVal buffer As IntPtr) As Integer
        If buffer <> IntPtr.Zero Then Marshal.FreeHGlobal(buffer)
        Return 0
    End Function

    ''' <summary>
    ''' Opens a device file (OPEN_EXISTING, CREATE_NEW or CREATE_ALWAYS) for GENERIC_READ and/or
    ''' GENERIC_WRITE; gives a handle, or INVALID_HANDLE_VALUE with the reason in CeGetLastError.
    ''' </summary>
    Public Function CeCreateFile(ByVal lpfilename As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer,
                                 ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByVal dwCreationDisposition As Integer,
                                 ByVal dwFlagsAndAttributes As Integer, ByVal hTemplatefile As Integer) As Integer
        Dim r As String = Radice()
        If r Is Nothing Then UltimoErrore = ERROR_DEVICE_NOT_CONNECTED : Return INVALID_HANDLE_VALUE
        Dim nome As String = Percorso(r, lpfilename)
        Dim accesso As IO.FileAccess = If((dwDesiredAccess And GENERIC_WRITE) = 0, IO.FileAccess.Read, If((dwDesiredAccess And GENERIC_READ) = 0, IO.FileAccess.Write, IO.FileAccess.ReadWrite))
        If dwDesiredAccess = 0 Then accesso = IO.FileAccess.Read
        If Not IO.Directory.Exists(IO.Path.GetDirectoryName(nome)) Then UltimoErrore = ERROR_PATH_NOT_FOUND : Return INVALID_HANDLE_VALUE
        Select Case dwCreationDisposition
            Case OPEN_EXISTING
                If Not IO.File.Exists(nome) Then UltimoErrore = ERROR_FILE_NOT_FOUND : Return INVALID_HANDLE_VALUE
                UltimoHandle += 1
                Aperti(UltimoHandle) = New IO.FileStream(nome, IO.FileMode.Open, accesso, IO.FileShare.ReadWrite)
            Case CREATE_NEW, CREATE_ALWAYS
                If dwCreationDisposition = CREATE_NEW AndAlso IO.File.Exists(nome) Then UltimoErrore = ERROR_FILE_EXISTS : Return INVALID_HANDLE_VALUE
                UltimoHandle += 1
                Aperti(UltimoHandle) = New IO.FileStream(nome, IO.FileMode.Create, accesso, IO.FileShare.ReadWrite)
            Case Else
                UltimoErrore = ERROR_INVALID_PARAMETER : Return INVALID_HANDLE_VALUE
        End Select
        Return UltimoHandle
    End Function

    Public Function CeReadFile(ByVal hFile As Integer, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer,
                               ByVal lpOverlapped As Integer) As Integer
        lpNumberOfBytesRead = 0
        If Not Aperti.ContainsKey(hFile) Then UltimoErrore = ERROR_INVALID_HANDLE : Return 0
        lpNumberOfBytesRead = Aperti(hFile).Read(lpBuffer, 0, Math.Min(nNumberOfBytesToRead, lpBuffer.Length))
        Return 1
    End Function

    ''' <summary>
    ''' Writes nNumberofbytestoWrite bytes starting at lpBuffer: the caller passes an array element,
    ''' and the bytes that follow it in the array are written too, as the native call reads them.
    ''' </summary>
    Public Function CeWriteFile(ByVal hFile As Integer, ByRef lpBuffer As Byte, ByVal nNumberofbytestoWrite As Integer,
                                ByRef lpNumberofBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
        lpNumberofBytesWritten = 0
        If Not Aperti.ContainsKey(hFile) Then UltimoErrore = ERROR_INVALID_HANDLE : Return 0
        Dim dati(nNumberofbytestoWrite - 1) As Byte
        For k As Integer = 0 To nNumberofbytestoWrite - 1
            dati(k) = Runtime.CompilerServices.Unsafe.Add(lpBuffer, k)
        Next
        Try
            Aperti(hFile).Write(dati, 0, dati.Length)
        Catch ex As IO.IOException
            UltimoErrore = ERROR_DISK_FULL : Return 0
        End Try
        lpNumberofBytesWritten = nNumberofbytestoWrite
        Return 1
    End Function

    Public Function CeGetFileSize(ByVal hFile As Integer, ByVal lpFileSizeHigh As Integer) As Integer
        If Not Aperti.ContainsKey(hFile) Then UltimoErrore = ERROR_INVALID_HANDLE : Return -1
        Return CInt(Aperti(hFile).Length)
    End Function

    Public Function CeCloseHandle(ByVal hObject As Integer) As Boolean
        If Not Aperti.ContainsKey(hObject) Then UltimoErrore = ERROR_INVALID_HANDLE : Return False
        Aperti(hObject).Dispose()
        Aperti.Remove(hObject)
        Return True
    End Function

    Public Function CeDeleteFile(ByVal DeviceFileName As String) As Integer
        Dim r As String = Radice()
        If r Is Nothing Then UltimoErrore = ERROR_DEVICE_NOT_CONNECTED : Return 0
        Dim nome As String = Percorso(r, DeviceFileName)
        If Not IO.File.Exists(nome) Then UltimoErrore = ERROR_FILE_NOT_FOUND : Return 0
        IO.File.Delete(nome)
        Return 1
    End Function

End Module
