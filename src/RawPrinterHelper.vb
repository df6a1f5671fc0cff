Imports System.Runtime.InteropServices

''' <summary>
''' Sends bytes straight to a printer through the Windows spooler (winspool.drv) as a RAW
''' document, so printer commands reach the device unchanged.
''' </summary>
Public Class RawPrinterHelper
    ''' <summary>
    ''' Level-1 document info for StartDocPrinter; pOutputFile left Nothing sends the job to the
    ''' printer's port instead of a file, and the RAW data type has the spooler pass the bytes on
    ''' unprocessed.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Class DOCINFOW
        <MarshalAs(UnmanagedType.LPWStr)> Public pDocName As String
        <MarshalAs(UnmanagedType.LPWStr)> Public pOutputFile As String
        <MarshalAs(UnmanagedType.LPWStr)> Public pDataType As String
    End Class

    <DllImport("winspool.drv", EntryPoint:="OpenPrinterW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function OpenPrinter(printerName As String, ByRef hPrinter As IntPtr, pDefault As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function ClosePrinter(hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", EntryPoint:="StartDocPrinterW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function StartDocPrinter(hPrinter As IntPtr, level As Integer, <[In], MarshalAs(UnmanagedType.LPStruct)> docInfo As DOCINFOW) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function EndDocPrinter(hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function StartPagePrinter(hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function EndPagePrinter(hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function WritePrinter(hPrinter As IntPtr, pBytes As IntPtr, count As Integer, ByRef written As Integer) As Boolean
    End Function

    ''' <summary>Sends the bytes to the printer; an empty name means the default printer.</summary>
    Public Shared Function SendBytesToPrinter(printerName As String, pBytes As IntPtr, count As Integer) As Boolean
        If String.IsNullOrEmpty(printerName) Then printerName = New System.Drawing.Printing.PrinterSettings().PrinterName
        Dim hPrinter As IntPtr = IntPtr.Zero
        Dim written As Integer = 0
        Dim success As Boolean = False
        ' Each End or Close call runs only after its matching Open or Start succeeded, so the
        ' spooler sees properly nested calls, and any failure along the way returns False.
        If OpenPrinter(printerName.Normalize(), hPrinter, IntPtr.Zero) Then
            If StartDocPrinter(hPrinter, 1, New DOCINFOW With {.pDocName = "RAW Document", .pDataType = "RAW"}) Then
                If StartPagePrinter(hPrinter) Then
                    ' The whole buffer goes out in one WritePrinter call as a single page.
                    success = WritePrinter(hPrinter, pBytes, count, written)
                    EndPagePrinter(hPrinter)
                End If
                EndDocPrinter(hPrinter)
            End If
            ClosePrinter(hPrinter)
        End If
        ' A write that reports fewer bytes than requested still returns False, for example 100
        ' written out of 120.
        Return success AndAlso written = count
    End Function

    ''' <summary>Sends the text, as ANSI bytes, to the printer; an empty name means the default printer.</summary>
    Public Shared Function SendStringToPrinter(text As String, printerName As String) As Boolean
        ' Converts the text with the system ANSI code page into unmanaged memory; the count passed
        ' on is text.Length, the number of characters.
        Dim pBytes As IntPtr = Marshal.StringToCoTaskMemAnsi(text)
        Try
            Return SendBytesToPrinter(printerName, pBytes, text.Length)
        Finally
            ' Frees the converted copy whether or not sending throws.
            Marshal.FreeCoTaskMem(pBytes)
        End Try
    End Function
End Class
