' Prevents a second copy of the program from running by using a named Win32 mutex. The form
' constructor writes this machine's device ID to a file and checks the license. It computes a
' checksum from that ID and compares it with the first line of the license file, then sets
' myLicenseOK to "yes" or "no". After that it sets up the tabs and buttons, runs the invoice and
' sales loaders, and reads the printer settings file. If the license file can't be read, the
' constructor returns before any of that setup.
Option Strict Off
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Drawing
Imports System.Reflection
Imports VB = Microsoft.VisualBasic

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private m_hMutex As IntPtr
    Private Const ERROR_ALREADY_EXISTS As Integer = 183

    ''' <summary>
    ''' The mutex is named after the executing assembly, so only copies of the same program collide.
    ''' The returned handle is not stored.
    ''' </summary>
    Sub IsInstanceRunning()
        Try
            'NOTES: The following code declares a mutex variable
            'and then checks if that variable exists
            'If it does then a duplicate instance of this program 
            'is attempting to start and needs to be shut down

            Dim sMutex As String = [Assembly].GetExecutingAssembly.GetName.Name ' unique name for the mutex
            ' A nonzero handle means the mutex was either created or opened. GetLastError then
            ' tells whether it already existed.
            If CreateMutex(IntPtr.Zero, True, sMutex) <> 0 Then
                If GetLastError() = ERROR_ALREADY_EXISTS Then
                    MsgBox("Already running, can only run 1 instance of the program...")
                    Application.Exit()
                    Exit Sub
                Else
                    'do nothing here or assign m_hMutex if you plan to release the mutex later
                End If
            End If
        Catch ex As Exception
            MsgBox("IsInstanceRunning Error: " & ex.ToString)
        End Try
    End Sub

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        MyBase.Dispose(disposing)
    End Sub

#End Region


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        myPrinted = 0
        Dim myDeviceID
        Try
            ' The ID is saved next to the license file so it can be read off the machine. Any
            ' failure here only shows a message, and construction goes on.
            Dim myWhatever As String = GetDeviceID()
            myDeviceID = myWhatever
            Dim objWriter As New System.IO.StreamWriter("\POS_Everywhere\milevik-device-ID.txt")
            objWriter.WriteLine(myWhatever)
            objWriter.Close()
        Catch ex As Exception
            MessageBox.Show("Error getting device ID " & ex.Message)
        End Try
        'this reads the license key from license file and compares to computed license key for this computer
        Try
            Dim myLicenseFile As New System.IO.StreamReader("\POS_Everywhere\milevik.txt")
            Dim myLicense As Object = myLicenseFile.ReadLine
            Dim tempWord
            Dim tempFactor
            Dim tempNumber
            Dim tempTotal As String
            Dim tempLength
            Dim i
            Dim total
            Dim tempAdder
            ' The checksum walks the device ID one character at a time, adding a weight for each
            ' character to total and to tempAdder.
            tempTotal = CStr(myDeviceID)
            tempNumber = 0
            total = 0
            tempLength = tempTotal.Length
            For i = 0 To tempLength - 1
                tempNumber = tempTotal.Substring(i, 1)
                If IsNumeric(tempNumber) Then
                    ' These Ifs run in sequence, so a replaced digit can be replaced again. For
                    ' example, "1" becomes 3, then 8, then 1 again.
                    If tempNumber = 1 Then tempNumber = 3
                    If tempNumber = 2 Then tempNumber = 4
                    If tempNumber = 3 Then tempNumber = 8
                    If tempNumber = 4 Then tempNumber = 2
                    If tempNumber = 5 Then tempNumber = 7
                    If tempNumber = 6 Then tempNumber = 0
                    If tempNumber = 7 Then tempNumber = 3
                    If tempNumber = 8 Then tempNumber = 1
                    If tempNumber = 9 Then tempNumber = 6
                    If tempNumber = 0 Then tempNumber = 9
                Else

                    ' Letters A to F get fractional weights, and any other non-digit character
                    ' weighs 7.
                    If tempNumber = "A" Then
                        tempNumber = 5.11
                    ElseIf tempNumber = "B" Then
                        tempNumber = 7.77
                    ElseIf tempNumber = "C" Then
                        tempNumber = 3.25
                    ElseIf tempNumber = "D" Then
                        tempNumber = 7.79
                    ElseIf tempNumber = "E" Then
                        tempNumber = 9.3
                    ElseIf tempNumber = "F" Then
                        tempNumber = 9.11
                    Else
                        tempNumber = 7
                    End If
                End If
                ' tempAdder starts as Nothing, which compares and adds as 0. It stops growing once
                ' it reaches 99 or more, while total keeps adding.
                If tempAdder < 99 Then tempAdder = tempAdder + Val(tempNumber)
                total = total + Val(tempNumber)
            Next
            tempFactor = 0.7
            tempAdder = tempAdder + tempFactor
            ' Worked example for the ID "A": the weight is 5.11, so total is 5.11 and tempAdder
            ' becomes 5.11 + 0.7 = 5.81. The result is 5.11 × 5.81 = 29.6891.
            total = total * Val(tempAdder)
            tempWord = total
            ' Both sides are trimmed and compared as text, so the license line must match the
            ' Double's string form exactly.
            If Trim(tempWord) = Trim(myLicense) Then
                myLicenseOK = "yes"
            Else
                MsgBox("Invalid license detected." & vbNewLine & vbNewLine & "You will only be able to load 5 items and customers." & vbNewLine & vbNewLine & "Entering Fully Functional Trial Mode." & vbNewLine & vbNewLine & "Contact; licensing@vendor.example for licensing.")
                myLicenseOK = "no"
            End If
            myLicenseFile.Close()
        Catch ex As Exception
            MsgBox("ERROR: Cannot continue to load items or customers, license file not found. Please contact technical support. licensing@vendor.example")
            ' Returning here skips all the UI setup below and the printer settings load.
            Exit Sub
        End Try

        TabControl1.BackColor = Color.White
        TabPage2.BackColor = Color.White
        TabPage3.BackColor = Color.White
        TabPage4.BackColor = Color.White
        lblDescription.ForeColor = Color.Blue
        lblHistory.ForeColor = Color.Blue

        ' These loaders and button helpers run only after the license state is set.
        getInvoice()
        updateOrig()
        getReprints()
        cmbRetail2.Text = "no print"
        okButton()
        lstHistoryItems.Visible = True
        lstHistoryDesc.Visible = False
        lblHistory.Text = "All of Your Products"
        cmbType.Focus()
        btnHistoryUp.Visible = False
        btnHistoryDown.Visible = False
        btnHistoryDelete.Visible = False
        btnSaveMenu.Visible = False
        btnHistoryRetail.Visible = False
        btnEdit.Enabled = False
        currentSales()

        Try
            ' The settings file holds five lines in a fixed order: printer address, port, size,
            ' connection and model.
            Dim myPrinterFile As New System.IO.StreamReader("\POS_Everywhere\printer.txt")
            txtPrinter.Text = myPrinterFile.ReadLine
            txtPort.Text = myPrinterFile.ReadLine
            cmbSize.Text = myPrinterFile.ReadLine
            cmbConnection.Text = myPrinterFile.ReadLine
            cmbModel.Text = myPrinterFile.ReadLine
            myPrinterFile.Close()
        Catch
            MsgBox("Cannot read printer setting file, please setup your printer.")
        End Try
        ' An empty address, from a missing file or a blank first line, falls back to a fixed
        ' network address.
        If txtPrinter.Text = "" Then txtPrinter.Text = "192.168.10.77"

        txtScan.Focus()
    End Sub

    Private stopThread As Boolean = False

End Class
