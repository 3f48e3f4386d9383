Option Strict On
Option Explicit On
Option Infer On

Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
''' <summary>
''' Holds one snapshot of the protection tool's shared-memory block. Init copies it once and every
''' getter reads that copy, so later changes in shared memory are not seen. Before a successful
''' Init, the integers are 0 and the byte arrays are Nothing.
''' </summary>
Public Class CMShellInfo

    'This is the structure inside the shared memory for SystemUMS when it is running as a program
    <StructLayoutAttribute(LayoutKind.Sequential, pack:=1, CharSet:=CharSet.Ansi)>
    Public Class SHELLINFOBLOCK
        Public structSize As Integer '  '0) length in bytes of structure
        Public reserved1 As Integer '4  '4) <internal>
        Public ReturnCode As Integer  '8   '4) return code from SystemUMS
        Public Flags As Integer '12  '4) SYSUM_TRIAL, SYSUM_GRACE etc
        ''' <summary>
        ''' With pack:=1 there is no padding, so the offsets in the trailing comments are exact: 16
        ''' + 30 = 46 for NextRefresh. Changing any array size shifts every later field.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=30)> Public LicenceKey() As Byte '16) Licence Key
        Public NextRefresh As UInteger  '46  '4) not currently used - available to applic
        Public LocalExecsLeft As Integer '50  '4) Number of LOCAL executions left
        Public Expiry As UInteger '54   '4) UNIX format Date/Time for trial/grace expiry
        Public Features As UInteger '58   '4) bitmap for authorised features
        Public MaxNetUsers As Integer '62   '4) maximum number of network users
        Public NetUsers As Integer '66   '4) number of current network users
        Public reserved2 As Integer '70   '4) <internal>
        Public reserved3 As Integer '74   '4) <internal>
        Public WebExecsLeft As Integer '78   '4) Number of WEB  executions left
        ''' <summary>
        ''' The array sizes give the remaining offsets: 82 + 7 = 89, 89 + 17 = 106, 106 + 32 = 138.
        ''' The total must stay at 150 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=7)> Public did() As Byte  '82   '7) Processor die number - always zero terminated
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=17)> Public ProductCode() As Byte   '89) always zero terminated
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=32)> Public reserved4() As Byte     '106) <internal>
        Public LastSuccess As UInteger   '138  '4) set by DLL - not used by .exe
        Public reserved5 As Integer   '142  '4) <internal>
        Public reserved6 As Integer  '146  '4) <internal> - total size is now 150 bytes
    End Class

    Private s_shellInfo As SHELLINFOBLOCK


    Public Sub New()
        ' The instance must exist before Init, because PtrToStructure fills an existing formatted
        ' class rather than creating one.
        s_shellInfo = New SHELLINFOBLOCK                        'allocate the structure
    End Sub

    Public Function Init() As Boolean

        ' get the protected data from shell info DLL and write into our structure

        Dim shellAddress As String
        Dim dataAddress As Long

        shellAddress = Environment.GetEnvironmentVariable("PROCESSOR_DELTA")    'get the environment variable containing the address of CopyMinder's shared memory
        dataAddress = 0
        ' A missing variable leaves the snapshot at its defaults and reports failure.
        If IsNothing(shellAddress) Then Return False
        If Long.TryParse(shellAddress, dataAddress) = False Then Return False 'compile to 32 bits only - otherwise the copyminder.dll will give an error 97 when reading the shell variables

        ' This copies 150 bytes from the parsed address. In a 32-bit process, an address that does
        ' not fit in 32 bits makes the IntPtr conversion throw, and nothing here catches it.
        Marshal.PtrToStructure(CType(dataAddress, IntPtr), s_shellInfo)         'ask .net to fill the structure pointed to by the dataAddress

        Return True
    End Function

    Public Function GetExpiryDate() As UInteger
        Return s_shellInfo.Expiry 'use this date unless the next web access is later
    End Function

    Public Function IsItTrial() As Boolean

        ' Only bit 0 is tested, so Flags = 3 still counts as trial.
        Return (s_shellInfo.Flags And 1) = 1


    End Function

    Public Function GetLicenseKey() As String
        Dim retKey As String

        Try
            retKey = System.Text.Encoding.ASCII.GetString(s_shellInfo.LicenceKey) 'first convert to a string

            ' The 30 key bytes decode to 30 characters, and dropping the last one leaves 29. Zero
            ' bytes earlier in the key remain as null characters. If Init never succeeded,
            ' LicenceKey is Nothing, the decode throws, and the exception message is returned in
            ' place of a key.
            GetLicenseKey = Microsoft.VisualBasic.Left(retKey, Microsoft.VisualBasic.Len(retKey) - 1) 'remove terminating zero that is added when a string is copied to an array of bytes
        Catch ex As Exception
            MsgBox("Error reading program license number. the exception is: " + ex.Message, MsgBoxStyle.Critical)
            GetLicenseKey = ex.Message
        End Try

    End Function


End Class


''' <summary>
''' Each native function is declared twice, once per library. The wrappers below pick one at run
''' time. A library is loaded only on the first call into it, so only the library matching the
''' process width has to be present.
''' </summary>
Module MicrocosmAPI

    'NOTE CHARSET.ANSI change from the original declaration of the CM functions
    'http://stackoverflow.com/questions/34909083/call-vb-net-function-from-dll
    'options for the functions exposed by copyminder
    Const ForceWebAccess As Short = 1
    ''' <summary>
    ''' The options are distinct bits and can be combined with Or, for example NoExecCheck Or
    ''' NoExpiryCheck = 6.
    ''' </summary>
    Const NoExecCheck As Short = 2
    Const NoExpiryCheck As Short = 4
    Const NoNewNetUser As Short = 8


    'declare the functions in the CM dll if running on 32 bits. Any .exe that uses these functions needs to be compiled with x86 to match this

    <DllImport("smproc.dll", EntryPoint:="CM_CheckProtection", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_CheckProtection32(ByVal Options As Integer) As Integer
    End Function

    ''' <summary>
    ''' With VBByRefStr the native side writes into a buffer the length of the string passed in, so
    ''' the string must be pre-sized. The result is null-terminated; see TrimCopyMinderString.
    ''' </summary>
    <DllImport("smproc.dll", EntryPoint:="CM_GetDid", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetDid32(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef did As String) As Integer
    End Function
    <DllImport("smproc.dll", EntryPoint:="CM_GetExpiryDate", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetExpiryDate32(ByRef expiry As Integer) As Integer
    End Function

    <DllImport("smproc.dll", EntryPoint:="CM_GetFeatures", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetFeatures32(ByRef features As Integer) As Integer
    End Function

    <DllImport("smproc.dll", EntryPoint:="CM_GetLocalExecsLeft", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetLocalExecsLeft32(ByRef localexecs As Integer) As Integer
    End Function

    <DllImport("smproc.dll", EntryPoint:="CM_GetWebExecsLeft", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetWebExecsLeft32(ByRef webexecs As Integer) As Integer
    End Function

    <DllImport("smproc.dll", EntryPoint:="CM_GetNextWebAccess", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetNextWebAccess32(ByRef nextaccess As Integer) As Integer
    End Function

    <DllImport("smproc.dll", EntryPoint:="CM_GetProductCode", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetProductCode32(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef prodcode As String) As Integer
    End Function

    ''' <summary>
    ''' ExactSpelling looks up exactly this export name with no A or W suffix added, so the W-named
    ''' wrapper binds the A export.
    ''' </summary>
    <DllImport("smproc.dll", EntryPoint:="CM_GetProductKeyA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetProductKeyW32(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef prodkey As String) As Integer
    End Function

    <DllImport("smproc.dll", EntryPoint:="CM_IsItTrial", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_IsItTrial32(ByRef trial As Integer) As Integer 'Trial = 1 if trial is still active. Trial = 0 if trial has expired, -1 on error
    End Function

    <DllImport("smproc.dll", EntryPoint:="CM_EndNetworkUser", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_EndNetworkUser32() As Integer
    End Function

    'same functions for 64 bit system
    'NOTE CHARSET.ANSI change from the original declaration of the CM functions
    'http://stackoverflow.com/questions/34909083/call-vb-net-function-from-dll

    <DllImport("smproc64.dll", EntryPoint:="CM_CheckProtection", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_CheckProtection64(ByVal Options As Integer) As Integer
    End Function

    <DllImport("smproc64.dll", EntryPoint:="CM_GetDid", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetDid64(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef did As String) As Integer
    End Function
    <DllImport("smproc64.dll", EntryPoint:="CM_GetExpiryDate", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetExpiryDate64(ByRef expiry As Integer) As Integer
    End Function

    <DllImport("smproc64.dll", EntryPoint:="CM_GetFeatures", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetFeatures64(ByRef features As Integer) As Integer
    End Function

    <DllImport("smproc64.dll", EntryPoint:="CM_GetLocalExecsLeft", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetLocalExecsLeft64(ByRef localexecs As Integer) As Integer
    End Function

    <DllImport("smproc64.dll", EntryPoint:="CM_GetWebExecsLeft", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetWebExecsLeft64(ByRef webexecs As Integer) As Integer
    End Function

    <DllImport("smproc64.dll", EntryPoint:="CM_GetNextWebAccess", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetNextWebAccess64(ByRef nextaccess As Integer) As Integer
    End Function

    <DllImport("smproc64.dll", EntryPoint:="CM_GetProductCode", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetProductCode64(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef prodcode As String) As Integer
    End Function

    <DllImport("smproc64.dll", EntryPoint:="CM_GetProductKeyA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_GetProductKeyW64(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef prodkey As String) As Integer
    End Function

    <DllImport("smproc64.dll", EntryPoint:="CM_IsItTrial", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_IsItTrial64(ByRef trial As Integer) As Integer 'Trial = 1 if trial is still active. Trial = 0 if trial has expired, -1 on error
    End Function

    <DllImport("smproc64.dll", EntryPoint:="CM_EndNetworkUser", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Function CM_EndNetworkUser64() As Integer
    End Function


    'define friendly names for these functions
    'this function calls the correct version depending on the bit width of the running system

    Public Function CM_CheckProtection(ByVal Options As Integer) As Integer

        'if size of an IntPtr is 4 then run a 32 bit process
        Form1.blCMCheck = True
        ' The flag is set before dispatch, so it is True even if the native call fails or throws.
        If IntPtr.Size = 4 Then
            CM_CheckProtection = CM_CheckProtection32(Options)
        Else
            CM_CheckProtection = CM_CheckProtection64(Options)
        End If

    End Function


    Public Function CM_GetDid(ByVal did As String) As Integer

        'if size of an IntPtr is 4 then run a 32 bit process 
        If IntPtr.Size = 4 Then
            CM_GetDid = CM_GetDid32(did)
        Else
            CM_GetDid = CM_GetDid64(did)
        End If

    End Function

    Public Function CM_GetExpiryDate(ByRef expiry As Integer) As Integer

        'if size of an IntPtr is 4 then run a 32 bit process
        Form1.blCMCheck = True
        If IntPtr.Size = 4 Then
            CM_GetExpiryDate = CM_GetExpiryDate32(expiry)
        Else
            CM_GetExpiryDate = CM_GetExpiryDate64(expiry)
        End If

    End Function

    Public Function CM_GetFeatures(ByVal features As Integer) As Integer

        'if size of an IntPtr is 4 then run a 32 bit process
        If IntPtr.Size = 4 Then
            CM_GetFeatures = CM_GetFeatures32(features)
        Else
            CM_GetFeatures = CM_GetFeatures64(features)
        End If

    End Function

    Public Function CM_GetLocalExecsLeft(ByVal localexecs As Integer) As Integer

        'if size of an IntPtr is 4 then run a 32 bit process
        If IntPtr.Size = 4 Then
            CM_GetLocalExecsLeft = CM_GetLocalExecsLeft32(localexecs)
        Else
            CM_GetLocalExecsLeft = CM_GetLocalExecsLeft64(localexecs)
        End If

    End Function

    Public Function CM_GetWebExecsLeft(ByVal webexecs As Integer) As Integer

        'if size of an IntPtr is 4 then run a 32 bit process
        If IntPtr.Size = 4 Then
            CM_GetWebExecsLeft = CM_GetWebExecsLeft32(webexecs)
        Else
            CM_GetWebExecsLeft = CM_GetWebExecsLeft64(webexecs)
        End If

    End Function

    Public Function CM_GetNextWebAccess(ByVal nextaccess As Integer) As Integer

        'if size of an IntPtr is 4 then run a 32 bit process
        If IntPtr.Size = 4 Then
            CM_GetNextWebAccess = CM_GetNextWebAccess32(nextaccess)
        Else
            CM_GetNextWebAccess = CM_GetNextWebAccess64(nextaccess)
        End If
    End Function

    Public Function CM_GetProductKeyW(ByVal ProductKey As String) As Integer
        'retrieves the key stored in the new encrypted format

        'if size of an IntPtr is 4 then run a 32 bit process
        If IntPtr.Size = 4 Then
            CM_GetProductKeyW = CM_GetProductKeyW32(ProductKey)
        Else
            CM_GetProductKeyW = CM_GetProductKeyW64(ProductKey)
        End If

    End Function

    Public Function CM_GetProductCode(ByVal ProductCode As String) As Integer

        'if size of an IntPtr is 4 then run a 32 bit process
        If IntPtr.Size = 4 Then
            CM_GetProductCode = CM_GetProductCode32(ProductCode)
        Else
            CM_GetProductCode = CM_GetProductCode64(ProductCode)
        End If

    End Function

    Public Function CM_IsItTrial(ByRef trial As Integer) As Integer

        'if size of an IntPtr is 4 then run a 32 bit process
        If IntPtr.Size = 4 Then
            CM_IsItTrial = CM_IsItTrial32(trial)
        Else
            CM_IsItTrial = CM_IsItTrial64(trial)
        End If

    End Function

    Public Function CM_EndNetworkUser() As Integer

        'if size of an IntPtr is 4 then run a 32 bit process
        If IntPtr.Size = 4 Then
            CM_EndNetworkUser = CM_EndNetworkUser32()
        Else
            CM_EndNetworkUser = CM_EndNetworkUser64()
        End If

    End Function

    ''' <summary>
    ''' This returns everything before the first null, for example "ABC" &amp; vbNullChar &amp;
    ''' vbNullChar gives "ABC". A string with no null gives "". The Short counter makes CShort throw
    ''' for strings longer than 32767 characters.
    ''' </summary>
    Public Function TrimCopyMinderString(ByRef InputString As String) As String
        Dim i As Short

        For i = 1 To CShort(Len(InputString))
            If Mid(InputString, i, 1) = vbNullChar Then
                TrimCopyMinderString = Left(InputString, i - 1) 'return the substring of everything up to but not including the first null
                Exit Function
            End If
        Next

        TrimCopyMinderString = ""
    End Function

    Public Function ChecksumDLL() As Boolean

        'check the integrity of the licencing DLL
        Dim md5 As String

        md5 = CreateMD5Sum(Application.StartupPath + "\smproc.dll")

        ' BitConverter gives upper-case hex, and the 16-byte hash is 32 characters once the dashes
        ' are removed. The checks are 1-based: characters 3 to 11 must match the first literal,
        ' and the first occurrence of the second literal must start at character 17. An empty
        ' string from a failed hash fails both checks.
        If Mid(md5, 3, 9) = "67CE05150" Then
            If InStr(md5, "D454DF39") = 17 Then
                ChecksumDLL = True
            Else
                ChecksumDLL = False
            End If
        Else
            ChecksumDLL = False
        End If

    End Function

    Private Function CreateMD5Sum(ByVal filename As String) As String
        ' Use the file contents to calculate MD5 hash
        Try
            Using cryptoServiceProvider = System.Security.Cryptography.MD5.Create()
                ' Read the file and compute the hash.
                Using fs As System.IO.FileStream = System.IO.File.OpenRead(filename)
                    ' The hash is computed while streaming the open file. Any failure shows a
                    ' message and returns "", which ChecksumDLL treats as a mismatch.
                    Return BitConverter.ToString(cryptoServiceProvider.ComputeHash(fs)).Replace("-", String.Empty)
                End Using
            End Using

        Catch ex As Exception
            MsgBox("Error calculating the MD5 checksums for the license files. The exception is: " + ex.Message, MsgBoxStyle.Critical)
            Return ""
        End Try

    End Function

    Public Sub DisplayCMError(ByVal ret_code As Integer)
        'display an error message for common CM errors

        Dim sMsg As String = "CopyMinder error " & ret_code & "."
        Const ERRID_COPY As Integer = 88
        Const ERRID_USER As Integer = 546
        Const ERRID_ACTIVATION_LIMIT_TRIAL As Integer = 793
        Const ERRID_ACTIVATION_LIMIT As Integer = 739

        ' Display an error message.
        Select Case ret_code
            Case ERRID_COPY
                sMsg = sMsg & " This program has not been protected by CopyMinder.exe."
            Case ERRID_USER
                sMsg = sMsg & " User pressed 'cancel' when asked for Product Key."
            Case Else
                ' Only the last three digits are compared here, so 2793 Mod 1000 = 793 matches.
                ' ERRID_COPY and ERRID_USER match only exactly, so 1088 falls through. A negative
                ' code keeps its sign under Mod and never matches.
                If ret_code Mod 1000 = ERRID_ACTIVATION_LIMIT_TRIAL Or ret_code Mod 1000 = ERRID_ACTIVATION_LIMIT Then
                    sMsg = sMsg & " The protected program has been installed too many times. This can be reset on the CopyMinder website"
                Else
                    sMsg = sMsg & " For error description look up error on www.copyminder.com/kb"
                End If
        End Select
        MsgBox(sMsg, MsgBoxStyle.OkOnly, "Error")

    End Sub

    Public Function ReadLicenceNum() As String

        'licence number is stored in a file CommonApplicationData\HA\SCENEMAX\cm\SCENEMAX.ini

        'check that the file exists
        'go to ProgramData/HA/SCENEMAX/cm
        'open SCENEMAX.ini
        'the license num is the last 21 characters of the file

        Dim cSMstring As String
        Dim cDataString As String


        cSMstring = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\HA\SCENEMAX\cm\SCENEMAX.ini"

        ' The file can still disappear before it is opened. That case ends in the Catch below.
        If FileExists(cSMstring) Then

            Try
                Using cSMfile = New StreamReader(cSMstring)
                    cDataString = cSMfile.ReadToEnd
                End Using

                ' This skips the last 2 characters and takes the 21 before them: a 100-character
                ' file gives characters 78 to 98. A file shorter than 23 characters gives its
                ' first 21 characters, or all of it, with no error.
                ReadLicenceNum = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(cDataString, 23), 21)
            Catch ex As Exception
                MsgBox("Error reading the program License number. The exception is: " + ex.Message, MsgBoxStyle.Critical)
                ReadLicenceNum = ""
            End Try
        Else
            ' Both failure paths show a message and return "", so callers cannot tell a missing
            ' file from a read error.
            MsgBox("The file containing the program license information is not found.", MsgBoxStyle.Information)
            ReadLicenceNum = ""
        End If

    End Function

End Module
