Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Sends data straight to the Windows spooler, bypassing the printer driver's rendering.
''' </summary>
Public Class RawPrinterHelper

    ' Structure and API declarions:
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Structure DOC_INFO_1
        Public pDocName As String
        Public pOutputFile As String
        Public pDataType As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> ' required for string marshaling.
    Public Structure DRIVER_INFO_8
        Public cVersion As UInt32
        <MarshalAs(UnmanagedType.LPTStr)> Public pName As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pEnvironment As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pDriverPath As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pDataFile As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pConfigFile As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pHelpFile As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pDependentFiles As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pMonitorName As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pDefaultDataType As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pszzPreviousNames As String
        Private ftDriverDate As modRegistry.FILETIME
        Private dwlDriverVersion As UInt64
        <MarshalAs(UnmanagedType.LPTStr)> Public pszMfgName As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pszOEMUrl As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pszHardwareID As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pszProvider As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pszPrintProcessor As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pszVendorSetup As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pszzColorProfiles As String
        <MarshalAs(UnmanagedType.LPTStr)> Public pszInfPath As String
        Public dwPrinterDriverAttributes As UInt32
        <MarshalAs(UnmanagedType.LPTStr)> Public pszzCoreDriverDependencies As String
        Private ftMinInboxDriverVerDate As modRegistry.FILETIME
        Private dwlMinInboxDriverVerVersion As UInt64
    End Structure

    ''' <summary>
    ''' Passed all-zero, which opens the printer with default data type, devmode and access.
    ''' </summary>
    Public Structure PRINTER_DEFAULTS
        Public pDatatype As System.IntPtr
        Public pDevMode As System.IntPtr
        Public DesiredAccess As Int32
    End Structure

    <DllImport("Winspool.drv", EntryPoint:="OpenPrinterA", CharSet:=CharSet.Ansi, SetLastError:=True)>
    Public Shared Function OpenPrinter(ByVal pPrinterName As String, ByRef phPrinter As IntPtr, ByRef pDefault As PRINTER_DEFAULTS) As Integer

    End Function

    <DllImport("Winspool.drv", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function ClosePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("Winspool.drv", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function StartDocPrinter(ByVal hPrinter As IntPtr, ByVal Level As Int32, ByRef pDocInfo As DOC_INFO_1) As Int32
    End Function
    <DllImport("Winspool.drv", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function EndDocPrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("Winspool.drv", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function StartPagePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("Winspool.drv", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function EndPagePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("Winspool.drv", CharSet:=CharSet.Unicode, SetLastError:=True)> ' CharSet.Unicode and the byte arrays are required to set it to direct output.
    Public Shared Function WritePrinter(ByVal hPrinter As IntPtr, ByVal pBuf As IntPtr, ByVal cbBuf As Int32, ByRef pcWritten As Integer) As Boolean
    End Function

    <DllImport("Winspool.drv", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function GetDefaultPrinter(ByVal pszBuffer As StringBuilder, ByRef pcchBuffer As Integer) As Boolean
    End Function

    <DllImport("winspool.drv", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function GetPrinterDriver(ByVal hPrinter As IntPtr, ByVal pEnvironment As String, ByVal Level As UInt32, ByVal pDriverInfo As IntPtr, ByVal cbBuf As Int32, <Out()> ByRef pcbNeeded As Int32) As Int32
    End Function

    Private Const PRINTER_DRIVER_XPS_flag As UInt32 = &H2UI '&h00000002 Is an XPS Driver.

    ' Raw Data Base Printing Methods:
    Public Shared Function SendBytesToPrinter(ByVal szPrinterName As String, ByVal pBytes As IntPtr, ByVal dwCount As Int32) As Boolean
        ' Off Windows there is no spooler (Winspool.drv): the job goes to the system's queue instead.
        If Environment.OSVersion.Platform = PlatformID.Unix Then Return SendBytesToQueue(szPrinterName, pBytes, dwCount)

        'Open Current Printer:
        Dim hPrinter As IntPtr
        Dim lErrorCode As Int32
        Dim dwWritten As Integer = 0

        hPrinter = New IntPtr(0)

        Dim pDi As New DOC_INFO_1
        Dim pd As New PRINTER_DEFAULTS

        Dim bSuccess As Boolean = False

        ' Normalize gives the name in Unicode form C before it is marshaled as ANSI.
        Dim bOpen As Int32 = OpenPrinter(szPrinterName.Normalize(), hPrinter, pd)  ' Open the printer.
        ' If Printer Opened, Start Doc, Write, then Close...
        pDi.pDocName = "JOB " & szPrinterName
        pDi.pOutputFile = Nothing

        ' OpenPrinter returns nonzero on success; ClosePrinter is called only in that case.
        If bOpen <> 0 Then ' Open the printer.
            ' XPS drivers get XPS_PASS so the spooler passes the data through unchanged; other drivers
            ' get RAW.
            pDi.pDataType = GetPrinterDataType(hPrinter)
            ' Start A New Doc on Printer...
            bOpen = StartDocPrinter(hPrinter, 1, pDi)
            If bOpen <> 0 Then
                If StartPagePrinter(hPrinter) Then
                    ' Success reflects only WritePrinter's return value; dwWritten is not compared
                    ' with dwCount.
                    bSuccess = WritePrinter(hPrinter, pBytes, dwCount, dwWritten) ' Currently Increases Printer Page Count in Windows.
                    ' The page and document are ended even when the write fails, so the spool job
                    ' is closed.
                    EndPagePrinter(hPrinter)
                End If
                EndDocPrinter(hPrinter)
            Else
                lErrorCode = Marshal.GetLastWin32Error()
            End If
            ClosePrinter(hPrinter)
        End If

        If bSuccess = False Then
            lErrorCode = Marshal.GetLastWin32Error()
        End If
        Return bSuccess
    End Function ' SendBytesToPrinter()

    ' // SendFileToPrinter()
    ' // When the function is given a file name and a printer name, 
    ' // the function reads the contents of the file and sends the
    ' // contents to the printer.
    ' // Presumes that the file contains printer-ready data.
    ' // Shows how to use the SendBytesToPrinter function.
    ' // Returns True on success or False on failure.
    Public Shared Function SendFileToPrinter(ByVal szPrinterName As String, ByVal szFileName As String) As Boolean
        ' Open the file.
        Dim fs As New IO.FileStream(szFileName, IO.FileMode.Open)

        ' Create a BinaryReader on the file.
        Dim br As New IO.BinaryReader(fs)

        ' Dim an array of bytes large enough to hold the file's contents.
        Dim bytes() As Byte
        Dim bSuccess As Boolean

        ' An exception from opening the file happens before this Try and reaches the caller. Any
        ' exception after this point is swallowed and returns False.
        Try
            ' A file longer than Int32.MaxValue bytes makes CInt throw here, which returns False.
            ReDim bytes(CInt(fs.Length) - 1)
            Dim hUnmanagedBytes As New IntPtr(0) ' direct the output with unmanaged bytes.
            Dim nLength As Int32
            nLength = Convert.ToInt32(fs.Length)

            ' Read the contents of the file into the array.
            bytes = br.ReadBytes(nLength)

            ' Allocate some unmanaged memory for those bytes.
            hUnmanagedBytes = Marshal.AllocCoTaskMem(nLength)

            ' Copy the managed byte array into the unmanaged array.
            Marshal.Copy(bytes, 0, hUnmanagedBytes, nLength)

            ' Send the unmanaged bytes to the printer.
            bSuccess = SendBytesToPrinter(szPrinterName, hUnmanagedBytes, nLength)

            ' Free the unmanaged memory that you allocated earlier.
            Marshal.FreeCoTaskMem(hUnmanagedBytes)
        Catch ex As Exception

        Finally
            br.Close()
            fs.Close()
        End Try

        Return bSuccess
    End Function ' SendFileToPrinter()


    ' // When the function is given a string and a printer name,
    ' // the function sends the string to the printer as raw bytes.
    Public Shared Function SendStringToPrinter(ByVal szPrinterName As String, ByVal szString As String) As Boolean
        Dim hUnmanagedBytes As IntPtr ' direct the output with unmanaged bytes.
        Dim nLength As Int32
        ' This is the number of bytes the string takes in the system ANSI code page.
        nLength = Encoding.Default.GetByteCount(szString)
        ' Allocate some unmanaged memory for those bytes.
        hUnmanagedBytes = Marshal.StringToCoTaskMemAnsi(szString)
        ' Send the unmanaged bytes to the printer.
        Dim bSuccess As Boolean = SendBytesToPrinter(szPrinterName, hUnmanagedBytes, nLength)
        ' Free the unmanaged memory that you allocated earlier.
        Marshal.FreeCoTaskMem(hUnmanagedBytes)
        ' Returns what SendBytesToPrinter reports.
        Return bSuccess
    End Function ' SendStringToPrinter()

    ''' <summary>
    ''' The raw job where the Windows spooler is missing (Mono on Linux): a name that is a file path
    ''' gets the bytes appended to that file; any other name is a print queue of the system, fed
    ''' unchanged through "lp -d name -o raw". Returns False when the file or the queue refuses them.
    ''' </summary>
    Private Shared Function SendBytesToQueue(ByVal szPrinterName As String, ByVal pBytes As IntPtr, ByVal dwCount As Int32) As Boolean
        Dim bytes(dwCount - 1) As Byte
        Marshal.Copy(pBytes, bytes, 0, dwCount)
        Try
            If szPrinterName.Contains("/") Then
                Using fs As New IO.FileStream(szPrinterName, IO.FileMode.Append)
                    fs.Write(bytes, 0, dwCount)
                End Using
                Return True
            End If
            Dim psi As New ProcessStartInfo("lp", "-d """ & szPrinterName & """ -o raw") With {.UseShellExecute = False, .RedirectStandardInput = True}
            Using queue As Process = Process.Start(psi)
                queue.StandardInput.BaseStream.Write(bytes, 0, dwCount)
                queue.StandardInput.Close()
                queue.WaitForExit()
                Return queue.ExitCode = 0
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function GetPrinterDataType(ByVal hPrinter As IntPtr) As String
        Dim handle As IntPtr
        Try
            handle = IntPtr.Zero
            Dim admin As DRIVER_INFO_8
            ' The first GetPrinterDriver call passes a zero-length buffer only to learn the size
            ' needed. Level 8 must match DRIVER_INFO_8.
            Dim driverSize As Integer = 0
            Dim pointerSize As Integer = Marshal.SizeOf(GetType(IntPtr))

            ' first call, we get the required buffer size
            Dim r As Integer = GetPrinterDriver(hPrinter, "", 8, handle, 0, driverSize)

            ' allocate appropriate buffer size for the unmanaged memory
            handle = Marshal.AllocHGlobal(driverSize)

            ' obtain the unmanaged structure
            r = GetPrinterDriver(hPrinter, "", 8, handle, driverSize, driverSize)

            ' PtrToStructure returns the managed structure from a pointer to an unmanaged block of memory.
            admin = DirectCast(Marshal.PtrToStructure(handle, GetType(DRIVER_INFO_8)), DRIVER_INFO_8)

            ' Bit &H2 of the driver attributes marks an XPS driver.
            If (PRINTER_DRIVER_XPS_flag = (PRINTER_DRIVER_XPS_flag And admin.dwPrinterDriverAttributes)) Then
                Return "XPS_PASS"
            Else
                Return "RAW"
            End If

        Catch x As Exception
            ' Any failure reading the driver info falls back to RAW. FreeHGlobal in Finally does
            ' nothing when handle is still IntPtr.Zero.
            Return "RAW"

        Finally
            ' deallocate the memory
            Marshal.FreeHGlobal(handle)
        End Try
    End Function


End Class
