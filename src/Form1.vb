' Declares the main form of a Windows CE (.NET Compact Framework) application, its entry point and
' the native coredll.dll calls it relies on. Application.Run in Main shows the form and blocks
' until it closes. The form keeps untyped shared-state fields, P/Invoke signatures for a named
' mutex, for KernelIoControl, and for CreateFile, ReadFile, WriteFile and CloseHandle over a file
' or port handle. It also builds the IOCTL code for a HAL device-ID request from shared constants,
' so those constants must be set first.
Imports Microsoft.WindowsCE.Forms
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Controls "

    ''' <summary>
    ''' WithEvents on each control lets handler methods elsewhere in the class attach to its events
    ''' with a Handles clause, and Friend keeps the fields reachable from the rest of the assembly.
    ''' </summary>
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnSaveMenu As System.Windows.Forms.Button
    Friend WithEvents btnHistoryUp As System.Windows.Forms.Button
    Friend WithEvents btnHistoryDown As System.Windows.Forms.Button
    Friend WithEvents btnHistoryRetail As System.Windows.Forms.Button
    Friend WithEvents btnOldHistory As System.Windows.Forms.Button
    Friend WithEvents btnHistoryDelete As System.Windows.Forms.Button
    Friend WithEvents progBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblHistory As System.Windows.Forms.Label
    Friend WithEvents lstUpdateMenu As System.Windows.Forms.ListBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lblInvoice As System.Windows.Forms.Label
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents txtRetail2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbCustomer As System.Windows.Forms.ComboBox
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents cmbRetail2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtTaxed As System.Windows.Forms.TextBox
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnAll As System.Windows.Forms.Button
    Friend WithEvents lstHistoryItems As System.Windows.Forms.ListBox
    Friend WithEvents btnHistoryOK As System.Windows.Forms.Button
    Friend WithEvents txtHistory As System.Windows.Forms.TextBox
    Friend WithEvents lstHistoryDesc As System.Windows.Forms.ListBox
    Friend WithEvents txtQTY As System.Windows.Forms.TextBox
    Friend WithEvents lstHistory As System.Windows.Forms.ListBox
    Friend WithEvents btnHistory As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents cmbItems As System.Windows.Forms.ComboBox
    Friend WithEvents btnRunning As System.Windows.Forms.Button
    Friend WithEvents cmbInvoices As System.Windows.Forms.ComboBox
    Friend WithEvents btnRePrint As System.Windows.Forms.Button
    Friend WithEvents btnTrim As System.Windows.Forms.Button
    Friend WithEvents btnRecap As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblSend As System.Windows.Forms.Label
    Friend WithEvents btnNewFile As System.Windows.Forms.Button
    Friend WithEvents cmbModel As System.Windows.Forms.ComboBox
    Friend WithEvents btnPrinterTest As System.Windows.Forms.Button
    Friend WithEvents cmbConnection As System.Windows.Forms.ComboBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnPrinterSave As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbSize As System.Windows.Forms.ComboBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cmbCustomerInfo As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents lstItemsDesc As System.Windows.Forms.ListBox
    Friend WithEvents cmbItemsDesc As System.Windows.Forms.ComboBox
    Friend WithEvents txtRetail As System.Windows.Forms.TextBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents cmbRetail As System.Windows.Forms.ComboBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtSaved As System.Windows.Forms.TextBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents txtInvoice As System.Windows.Forms.TextBox
    Friend WithEvents btnScan As System.Windows.Forms.Button
    Friend WithEvents txtScan As System.Windows.Forms.TextBox
    Friend WithEvents cmbPayment As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents txtPrinter As System.Windows.Forms.TextBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' Application.Run starts the message loop on the calling thread and returns only once the form
    ''' is closed, so any code placed after it runs at shutdown.
    ''' </summary>
    Shared Sub Main()
        Application.Run(New Form1)

    End Sub

#Region " Windows CE Native Mutex "
    'Copied from KB830416

    <DllImport("coredll.dll")> Private Shared Function GetLastError() As Integer
    End Function

    ''' <summary>
    ''' CreateMutexW returns the native mutex handle as an Integer, where zero means failure. Win32
    ''' still returns a valid handle when a mutex with the same name already exists, and
    ''' GetLastError, called right after, reports that case.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="CreateMutexW")> Private Shared Function CreateMutex( _
        ByVal lpMutexAttributes As IntPtr, _
        ByVal InitialOwner As Boolean, _
        ByVal MutexName As String) _
    As Integer
    End Function
#End Region

#Region " Global vars settings "

    ''' <summary>
    ''' The seven public message strings, like the other fields in this region, belong to the form
    ''' instance and are reachable from any code holding a reference to it.
    ''' </summary>
    Public myMessage1 As String
    Public myMessage2 As String
    Public myMessage3 As String
    Public myMessage4 As String
    Public myMessage5 As String
    Public myMessage6 As String
    Public myMessage7 As String
    ''' <summary>
    ''' These fields have no As clause, so they are typed Object and take whatever value is
    ''' assigned, with late-bound conversion on use.
    ''' </summary>
    Public myTAX
    Public myStarter
    Public myLicenseOK
    ''' <summary>
    ''' Dim at class level makes this field Private, unlike the Public fields above it.
    ''' </summary>
    Dim myPrinted
#End Region

#Region " Check USB Serial COM "
    ''' <summary>
    ''' These constants match the Win32 error codes 50 and 122, which a caller of KernelIoControl
    ''' can compare with the last error after a failed call.
    ''' </summary>
    Private Const ERROR_NOT_SUPPORTED As Integer = 50
    Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122

    ''' <summary>
    ''' SetLastError:=True makes the marshaller save the native error code, so
    ''' Marshal.GetLastWin32Error can read it after a False return. lpOutBuf is a managed byte array
    ''' that receives the output, and lpBytesReturned gets the number of bytes written or needed.
    ''' </summary>
    <DllImport("CoreDll.dll", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
      Public Shared Function KernelIoControl(ByVal dwIoControlCode As Integer, _
                                              ByVal lpInBuf As IntPtr, _
                                              ByVal nInBufSize As Integer, _
                                              ByVal lpOutBuf() As Byte, _
                                              ByVal nOutBufSize As Integer, _
                                              ByRef lpBytesReturned As Integer) _
      As Boolean
    End Function


#End Region

#Region " COM port for string send to Serial printer "
    ' ************[COM port for string send to Serial printer]*******************
    Public fromArrow As String
    ''' <summary>
    ''' CreateFile and the read, write and close calls take handles as Int32, so any value kept in
    ''' these Long fields must be narrowed back to Int32 before it is passed to them.
    ''' </summary>
    Dim infileHandler As Long
    Dim outfileHandler As Long
    Dim numReadWrite As Integer
    ''' <summary>
    ''' Holds a Thread reference at form level, so it stays reachable for as long as the form
    ''' exists.
    ''' </summary>
    Dim t1 As Thread

    ''' <summary>
    ''' Every parameter is passed as a plain Int32, so security attributes and template handle go in
    ''' as zero. The returned handle is also an Int32, and the Win32 failure value is -1, not 0.
    ''' </summary>
    <DllImport("coredll.dll")> _
    Private Shared Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Int32, _
    ByVal dwShareMode As Int32, ByVal lpSecurityAttributes As Int32, _
    ByVal dwCreationDisposition As Int32, ByVal dwFlagsAndAttributes As Int32, _
    ByVal hTemplateFile As Int32) As Int32
    End Function

    ''' <summary>
    ''' lpOverlapped is passed ByRef, so the marshaller sends a pointer to an Int32 rather than a
    ''' null pointer.
    ''' </summary>
    <DllImport("coredll.dll")> _
    Private Shared Function ReadFile(ByVal hFile As Int32, _
     ByVal Buffer As Byte(), ByVal nNumberOfBytesToRead As Int32, _
      ByRef lpNumberOfBytesRead As Int32, ByRef lpOverlapped As Int32) As Int32
    End Function

    'Write array of bytes to outputfile
    <DllImport("coredll.dll")> _
    Private Shared Function WriteFile(ByVal hFile As Int32, ByVal Buffer As Byte(), _
    ByVal nNumberOfBytesToWrite As Int32, ByRef lpNumberOfBytesWritten As Int32, _
    ByVal lpOverlapped As Int32) As Boolean
    End Function

    ''' <summary>
    ''' Releases a handle returned by CreateFile or CreateMutex and returns nonzero on success.
    ''' </summary>
    <DllImport("coredll.dll")> _
    Private Shared Function CloseHandle(ByVal hObject As Int32) As Int32
    End Function

#End Region

#Region " GET serial from DLL "
    ''' <summary>
    ''' These are Shared fields and not Const, and VB runs their initializers in the order they
    ''' appear in the file, so they must stay above IOCTL_HAL_GET_DEVICEID or it would be built from
    ''' zeros.
    ''' </summary>
    Private Shared METHOD_BUFFERED As Integer = 0
    Private Shared FILE_ANY_ACCESS As Integer = 0
    Private Shared FILE_DEVICE_HAL As Integer = 257
    ''' <summary>
    ''' Multiplying by 65536 and 16384 acts as a shift by 16 and by 14 bits. With the values above,
    ''' 257 × 65536 = 16842752 (&amp;H1010000), access adds 0, and OR &amp;H54 gives &amp;H1010054
    ''' (16842836).
    ''' </summary>
    Private Shared IOCTL_HAL_GET_DEVICEID As Integer = _
          ((FILE_DEVICE_HAL * 65536) Or (FILE_ANY_ACCESS * 16384) Or &H54 Or METHOD_BUFFERED)

#End Region

End Class 'all form code in this contruct (with global vars, etc)
