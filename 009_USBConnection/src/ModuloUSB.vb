' Wraps Windows CE remote API (RAPI) calls so the desktop can check for a connected device and
' copy files in both directions. The module declares the native structures and entry points, and
' builds small helpers on them. RapiGetCEOSVersionString doubles as the connection test.
' RapiOpenFile turns a mode number into access and creation flags for CeCreateFile. The copy
' routines then move data in fixed-size chunks through CeReadFile or CeWriteFile and close the
' device handle with CeCloseHandle.
Imports System.IO
Imports System.Runtime.InteropServices
Imports AppShared
Module ModuloUSB
    '======================================================================================================
    '= Dichiarazione delle costanti
    '======================================================================================================

    Public Const MAX_PATH = 260

    ''' <summary>
    ''' Flag values for CeFindAllFiles's dwFlags argument, which selects which CE_FIND_DATA fields
    ''' are filled.
    ''' </summary>
    Public Const FAF_ATTRIBUTES = &H1
    Public Const FAF_NAME = &H80


    ''' <summary>
    ''' Millisecond count, the unit WaitForSingleObject takes for its timeout.
    ''' </summary>
    Public Const ONE_SECOND = 1000
    Public Const E_FAIL = &H80004005

    Public Const FILE_ATTRIBUTE_NORMAL = &H80
    ''' <summary>
    ''' As a VB hex literal this is the Integer -1, the same type CeCreateFile returns, so handles
    ''' compare directly against it.
    ''' </summary>
    Public Const INVALID_HANDLE_VALUE = &HFFFFFFFF

    ''' <summary>
    ''' The hex literal sets the sign bit, so the Integer is negative; the access flags are bit
    ''' masks combined with Or, as RapiOpenFile does for mode 3.
    ''' </summary>
    Public Const GENERIC_READ As Integer = &H80000000

    Public Const GENERIC_WRITE As Integer = &H40000000

    ''' <summary>
    ''' Creation dispositions for CeCreateFile; RapiOpenFile picks CREATE_NEW or OPEN_EXISTING from
    ''' its CreateNew argument.
    ''' </summary>
    Public Const CREATE_NEW = 1
    Public Const CREATE_ALWAYS = 2
    Public Const OPEN_EXISTING = 3
    ''' <summary>
    ''' Device error codes that the copy routines match on CeGetLastError to choose a message.
    ''' </summary>
    Public Const ERROR_FILE_EXISTS = 80
    Public Const ERROR_INVALID_PARAMETER = 87
    Public Const ERROR_DISK_FULL = 112

    ''' <summary>
    ''' Called by copyFileToDesktop after each chunk, with the running byte count and the size
    ''' reported by CeGetFileSize.
    ''' </summary>
    Public Delegate Sub CopyFileCallBack(ByVal bytesCopied As Integer, ByVal totalBytes As Integer)

    '======================================================================================================
    '= Dichiarazione delle strutture
    '======================================================================================================


    Public Structure CEOSVERSIONINFO
        ''' <summary>
        ''' Passed to CeGetVersionEx; RapiGetCEOSVersionString stores Len(ver) in the size field
        ''' before the call.
        ''' </summary>
        Dim dwOSVersionInfoSize As Long
        Dim dwMajorVersion As Long
        Dim dwMinorVersion As Long
        Dim dwBuildNumber As Long
        Dim dwPlatformId As Long
        Dim szCSDVersion As String
    End Structure
    Public Structure OSVERSIONINFO
        Public dwOSVersionInfoSize As Integer
        Public dwMajorVersion As Integer
        Public dwMinorVersion As Integer
        Public dwBuildNumber As Integer
        Public dwPlatformId As Integer
        ''' <summary>
        ''' Holds the string inline as a fixed 128-character field rather than as a pointer.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=128)> _
        Public szCSDVersion As String
    End Structure
    ''' <summary>
    ''' Size and result fields given to CeRapiInitEx.
    ''' </summary>
    Public Structure RAPIINIT
        Dim cbSize As Integer
        Dim heRapiInit As Integer
        Dim hrRapiInit As Integer
    End Structure
    Public Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

    ''' <summary>
    ''' Passed ByRef to CeCreateFile; callers leave it at its default all-zero value.
    ''' </summary>
    Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure

    ''' <summary>
    ''' Sequential Unicode layout packed at 4 bytes, with the file name stored inline, so the
    ''' managed struct lines up with the entries of the native find-data array.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Unicode, Pack:=4)> _
    Public Structure CE_FIND_DATA
        Public dwFileAttributes As Integer

        Public ftCreationTime As FILETIME
        Public ftLastAccessTime As FILETIME
        Public ftLastWriteTime As FILETIME

        Public nFileSizeHigh As Integer
        Public nFileSizeLow As Integer

        Public dwOID As Integer

        ''' <summary>
        ''' Fixed MAX_PATH-character inline buffer for the file name.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=MAX_PATH)> Public cFileName As String

    End Structure

    Public Structure MyType
        Dim value As Integer
    End Structure


    '======================================================================================================
    '= Dichiarazione delle funzioni standard Win32 od API Win CE non presenti nelle librerie
    '======================================================================================================

#If RAPI Then
    ''' <summary>
    ''' The copy routines below call these functions, so they compile only when the RAPI symbol is
    ''' defined.
    ''' </summary>
    Declare Function CeCloseHandle Lib "rapi.dll" (ByVal hObject As Integer) As Boolean

    <DllImport("rapi.dll", EntryPoint:="CeCreateFile", CharSet:=CharSet.Unicode)> _
    Public Function CeCreateFile(ByVal lpfilename As String, ByVal dwDesiredAccess As Integer, _
    ByVal dwShareMode As Integer, _
    ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, _
    ByVal dwCreationDisposition As Integer, _
    ByVal dwFlagsAndAttributes As Integer, _
        ByVal hTemplatefile As Integer) As Integer
    End Function

    <DllImport("rapi.dll", EntryPoint:="CeRapiFreeBuffer", CharSet:=CharSet.Unicode)> _
    Public Function CeRapiFreeBuffer(ByVal buffer As IntPtr) As Integer
    End Function

    <DllImport("rapi.dll", EntryPoint:="CeFindAllFiles", CharSet:=CharSet.Unicode)> _
    Public Function CeFindAllFiles(ByVal szPath As String, ByVal dwFlags As Integer, _
    ByRef lpdwFoundCount As Integer, ByRef ppFindDataArray As IntPtr) As Integer
    End Function
    Declare Function CeGetLastError Lib "rapi.dll" () As Integer
    Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    Declare Function WaitForMultipleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer

    <DllImport("rapi.dll", EntryPoint:="CeRapiInitEx", CharSet:=CharSet.Unicode)> _
    Public Function CeRapiInitEx(ByVal prapiinit As RAPIINIT) As Integer
    End Function

    <DllImport("rapi.dll", EntryPoint:="CeRapiInit", CharSet:=CharSet.Unicode)> _
    Public Function CeRapiInit() As Integer
    End Function

    <DllImport("rapi.dll", EntryPoint:="CeDeleteFile", CharSet:=CharSet.Unicode)> _
    Public Function CeDeleteFile(ByVal DeviceFileName As String) As Integer
    End Function
    <DllImport("rapi.dll", EntryPoint:="CeRemoveDirectory", CharSet:=CharSet.Unicode)> _
    Public Function CeRemoveDirectory(ByVal DeviceFileName As String) As Integer
    End Function
    <DllImport("rapi.dll", EntryPoint:="CeFindFirstFile", CharSet:=CharSet.Unicode)> _
    Public Function CeFindFirstFile(ByVal lpFileName As String, ByVal lpFindFileData As CE_FIND_DATA) As Integer
    End Function
    <DllImport("rapi.dll", EntryPoint:="CeRapiUninit", CharSet:=CharSet.Unicode)> _
    Public Function CeRapiUninit() As Integer
    End Function
    <DllImport("rapi.dll", EntryPoint:="CeReadFile", CharSet:=CharSet.Unicode)> _
    Public Function CeReadFile(ByVal hFile As Integer, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer,
          ByVal lpOverlapped As Integer) As Integer
    End Function
    <DllImport("rapi.dll", EntryPoint:="CeGetFileSize", CharSet:=CharSet.Unicode)> _
    Public Function CeGetFileSize(ByVal hFile As Integer, ByVal lpFileSizeHigh As Integer) As Integer
    End Function
    <DllImport("rapi.dll", EntryPoint:="CeWriteFile", CharSet:=CharSet.Unicode)> _
    Public Function CeWriteFile(ByVal hFile As Integer, ByRef lpBuffer As Byte, ByVal nNumberofbytestoWrite As Integer,
          ByRef lpNumberofBytesWritten As Integer, ByVal lpOverlapped As Integer) As Integer
    End Function
    Declare Function CeGetDeviceId Lib "ceutil.dll" () As Integer
#End If

    ''' <summary>
    ''' Declared outside the RAPI block, so the version query is always available.
    ''' </summary>
    Declare Function CeGetVersionEx Lib "rapi.dll" (ByVal lpVersionInformation As CEOSVERSIONINFO) As Boolean

    Private Function GetSub(ByVal Addr As Integer) As Integer
        Return Addr
    End Function

    Public Sub ConnectedRapi()

    End Sub

    ''' <summary>
    ''' Copies a device file to the desktop in 32 KB chunks and calls cb after each chunk. Returns
    ''' False, with no desktop file left, when the copy fails; the error is shown in a message box.
    ''' </summary>
    Public Function copyFileToDesktop(ByVal deskTopFileName As String, _
     ByVal PDAFileName As String, _
     ByVal cb As CopyFileCallBack) As Boolean

        Const BUFFER_SIZE As Integer = 32768
        Dim data(BUFFER_SIZE) As Byte

        Dim deskTopFile As FileStream
        Dim PDAHandle As Integer
        Dim secAttr As SECURITY_ATTRIBUTES

        Try

            deskTopFile = New FileStream(deskTopFileName, _
                                         FileMode.Create, _
                                         FileAccess.Write)

            ' Starting at BUFFER_SIZE lets the loop run once; after that, each CeReadFile
            ' overwrites it with the count actually read, and a zero-byte read ends the loop.
            Dim bytesAvailable As Integer = BUFFER_SIZE
            PDAHandle = CeCreateFile(PDAFileName, GENERIC_READ, 0, secAttr, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0)
            ' A bad handle becomes a Win32Exception carrying the device's error code, so the Catch
            ' block handles open and read failures the same way.
            If PDAHandle = INVALID_HANDLE_VALUE Then Throw New System.ComponentModel.Win32Exception(CeGetLastError())
            ' lpFileSizeHigh is passed as 0, so only the low 32 bits of the size are returned.
            Dim dataLength As Integer = CeGetFileSize(PDAHandle, 0)
            Dim bytesToRead As Integer = BUFFER_SIZE
            Dim bytesRead = 0
            While bytesAvailable > 0
                If CeReadFile(PDAHandle, data, bytesToRead, bytesAvailable, 0) = 0 Then Throw New System.ComponentModel.Win32Exception(CeGetLastError())
                deskTopFile.Write(data, 0, bytesAvailable)
                bytesRead += bytesAvailable
                If Not (cb Is Nothing) Then
                    ' The callback runs after every read, including the final zero-byte one: a
                    ' 70000-byte file reports 32768, 65536, 70000 and then 70000 again.
                    cb(bytesRead, dataLength)
                End If
            End While
            deskTopFile.Close()
            CeCloseHandle(PDAHandle)
        Catch exc As Exception
            MessageBox.Show(exc.Message)
            ' Removes the partly written desktop file so a failed copy leaves nothing behind.
            If Not (deskTopFile Is Nothing) Then deskTopFile.Close() : File.Delete(deskTopFileName)
            CeCloseHandle(PDAHandle)
            Return False
        End Try

        Return True

    End Function

    Public Function RapiIsConnected() As Boolean

        ' True exactly when the version query succeeds, because RapiGetCEOSVersionString returns
        ' "" only on failure.
        RapiIsConnected = Not (RapiGetCEOSVersionString() = "")

    End Function

    Public Function RapiOpenFile(ByVal FileName As String, ByVal mode As Integer, ByVal CreateNew As Boolean, ByVal flags As Long) As Long

        ' mode: 1=read, 2=write, 3=read/write
        ' CreateNew: if FALSE, open existing file 
        ' flags: FILE_ATTRIBUTE_HIDDEN, etc.

        Dim m As Integer, S As Integer
        Dim sa As SECURITY_ATTRIBUTES
        Select Case mode
            ' Any mode other than 1 to 3 leaves m at 0, which requests no access; mode 3 gives
            ' &HC0000000.
            Case 1 : m = GENERIC_READ
            Case 2 : m = GENERIC_WRITE
            Case 3 : m = GENERIC_READ Or GENERIC_WRITE
        End Select
        If CreateNew Then S = CREATE_NEW Else S = OPEN_EXISTING
        RapiOpenFile = CeCreateFile(StrConv(FileName, VbStrConv.None), m, 0, sa, S, flags, 0)

    End Function

    Public Function RapiGetCEOSVersionString() As String

        Dim ver As CEOSVERSIONINFO

        ' The native call reads the size field, so it is set before the call.
        ver.dwOSVersionInfoSize = Len(ver)

        If CeGetVersionEx(ver) Then

            ' Builds "major.minor.build " and then the service-pack text up to its first Chr(0);
            ' for example, 4, 20 and 1081 give "4.20.1081 " followed by that text.
            RapiGetCEOSVersionString = ver.dwMajorVersion & "." & ver.dwMinorVersion & "." & ver.dwBuildNumber _
                & " " & Left$(ver.szCSDVersion, InStr(ver.szCSDVersion, Chr(0)) - 1)

        Else

            RapiGetCEOSVersionString = "" ' error

        End If
    End Function

    Public Sub RAPICopyCEFileToPC(ByVal CESourceFile As String, ByVal PCDestFile As String)

        Dim CEHandle As Long
        Dim BytesRead As Long
        Dim dummy As Long
        Dim i As Integer

        Dim DatiLetti(2048) As Byte
        Dim FStream As FileStream
        Dim BWriter As BinaryWriter


        Const BytesToRead As Long = 2048 ' size of buffer for reads and writes

        ' Set up file stream on PC (PocketPC CopyFileFromDevice in RapiWrapperLib does not close handle to target file)

        ' open PPC file 

        CEHandle = RapiOpenFile(CESourceFile, 1, False, FILE_ATTRIBUTE_NORMAL)

        ' Opens the device file read-only and existing, so a missing source file takes the error
        ' branch below.
        If CEHandle <> INVALID_HANDLE_VALUE Then

            ' open PC file

            If File.Exists(PCDestFile) Then File.Delete(PCDestFile) ' Make sure to overwrite if exists

            FStream = New FileStream(PCDestFile, FileMode.Create)

            BWriter = New BinaryWriter(FStream)

            Dim FilePos As Long = 0

            Dim BytesToReadInput As Long = BytesToRead

            Do

                ' A failed read, or a read of zero bytes (end of file), ends the copy. The device
                ' handle is closed here, on that path.
                If CeReadFile(CEHandle, DatiLetti, BytesToReadInput, BytesRead, Nothing) = 0 Or (BytesRead = 0) Then ' end of file

                    dummy = CeCloseHandle(CEHandle)
                    Exit Do

                Else

                    ' Keeps the stream at FilePos, the total bytes written so far, before each
                    ' chunk is appended.
                    FStream.Position = FilePos

                    ' write to output file

                    For i = 0 To BytesRead - 1

                        ' Writes the chunk one byte at a time, only the BytesRead bytes this read
                        ' returned.
                        BWriter.Write(DatiLetti(i))

                    Next i

                    FilePos = FilePos + BytesRead

                End If

            Loop

            BWriter.Close()
            FStream.Close()

        Else

            ' Any other error code shows no message.
            Select Case CeGetLastError()

                Case ERROR_FILE_EXISTS : MsgBox(CESourceFile & " " & MsgLoader.GetMsg(15429))
                Case ERROR_INVALID_PARAMETER : MsgBox(MsgLoader.GetMsg(15430))
                Case ERROR_DISK_FULL : MsgBox(MsgLoader.GetMsg(15431))

            End Select

        End If

    End Sub

    Public Sub RAPICopyPCFileToCE(ByVal PCSourceFile As String, ByVal CEDestFile As String)

        Dim datapp As Byte()

        ' SetAttributes replaces every attribute with Archive alone, for example clearing
        ' ReadOnly, before the file is opened.
        File.SetAttributes(PCSourceFile, FileAttributes.Archive)
        Dim FStream As New FileStream(PCSourceFile, FileMode.Open)
        Dim BReader As New BinaryReader(FStream)
        ReDim datapp(FStream.Length)

        FStream.Position = 0
        ' Loads the whole source file into memory; its length is kept in lung for the final
        ' partial write.
        datapp = BReader.ReadBytes(FStream.Length)

        Dim lung As Long = FStream.Length
        FStream.Close()
        BReader.Close()

        Dim Written As Integer

        ' open PPC file 

        Dim FF As Integer = RapiOpenFile(CEDestFile, 2, True, FILE_ATTRIBUTE_NORMAL)

        Dim totwr As Integer

        ' The device file is opened with CREATE_NEW, so an existing target fails here with
        ' ERROR_FILE_EXISTS.
        If FF <> INVALID_HANDLE_VALUE Then

            Dim i As Integer
            Dim W As Integer

            i = 0

            W = 2048

            ' Writes 2048-byte chunks while more than 2048 bytes remain past UBound. Element i is
            ' passed by reference, so each write starts at offset i. For a 5000-byte file, UBound
            ' is 4999: two chunks bring totwr to 4096, then 903 is not above 2048 and the loop
            ' stops.
            Do While UBound(datapp) - totwr > W ' or lenght .. (1)

                If CeWriteFile(FF, datapp(i), W, Written, Nothing) = 0 Then Exit Do

                totwr += Written

                i += Written

            Loop

            ' The remainder is measured against the true length: 5000 - 4096 = 904 bytes.
            W = lung - totwr

            If W > 0 Then

                CeWriteFile(FF, datapp(i), W, Written, Nothing)

            End If

            totwr += Written

        Else

            ' Unlike the device-to-PC copy, unknown error codes show a generic message.
            Select Case CeGetLastError()

                Case ERROR_FILE_EXISTS : MsgBox(PCSourceFile & " " & MsgLoader.GetMsg(15432))
                Case ERROR_INVALID_PARAMETER : MsgBox(MsgLoader.GetMsg(15430))
                Case ERROR_DISK_FULL : MsgBox(MsgLoader.GetMsg(15431))
                Case Else : MsgBox(MsgLoader.GetMsg(15433))

            End Select

        End If


        ' Close RAPI files

        Dim dummy As Integer


        ' The device handle is closed on both branches.
        dummy = CeCloseHandle(FF)

    End Sub

End Module
