Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO.Ports

''' <summary>
''' Main window that drives the whole workflow. The combo boxes cascade make, model and year from
''' ConfigList. Butt_Config runs SendRequest over the serial port and then records the returned
''' serial in SerialList. Butt_Verify looks a serial up in SerialList. Every database step reuses
''' the shared cn, cmd and dr fields and overwrites them with new objects.
''' </summary>
Friend Class FrmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every handler: each one assigns a fresh connection, command and reader here before
    ''' using them.
    ''' </summary>
    Private cn As OleDb.OleDbConnection
    Private cmd As OleDb.OleDbCommand
    Private dr As OleDb.OleDbDataReader
    Private Prov As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
    Private DataSource As String = "Data Source=" & System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)
    Private FileLoc As String = "\SE5000 Config System\se5kcs.dll;"
    Private PWord As String = "Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
    ''' <summary>
    ''' The pieces join into one OLE DB string: the provider, then Data Source set to the Program
    ''' Files folder, then FileLoc, whose leading backslash joins the folder and whose trailing
    ''' semicolon ends the key, then the database password key.
    ''' </summary>
    Private ConString As String = Prov & DataSource & FileLoc & PWord

    Shared cPort As String
    Shared Active As Boolean
    ''' <summary>
    ''' Fixed frames written at the start and end of every SendRequest exchange; they are sent as
    ''' they stand, with no checksum computed at run time.
    ''' </summary>
    Shared StartCommSend As Byte() = New Byte() {&H81, &H1, &H81, &H3}
    Shared StopCommSend As Byte() = New Byte() {&H80, &H1, &H82, &H3}
    Shared encoder As New clsEncode

	''' <summary>
	''' Order matters: Label_Setup hides every status label before anything is shown, and the make
	''' list must be filled before the user can start the make, model and year cascade.
	''' </summary>
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        VersionLab()
		Label_Setup()
		VehMake_Populate()

        ' With Enter bound to Butt_Config, pressing Enter starts configuration; the serial text
        ' box handlers switch it to Butt_Verify and the combo handlers switch it back.
        Me.AcceptButton = Butt_Config
        ' Centers the form in the primary screen's working area; e.g. a working area 1040 pixels
        ' high and a form 400 pixels high give Top = 320. The division yields a Double, which is
        ' converted implicitly under Option Strict Off.
        Me.Top = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2 'Center form
        Me.Left = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2 'Center form

    End Sub

    Dim myComms As clsComm
    ''' <summary>
    ''' Holds the communications object whose ExSerialPort SendRequest opens. SendRequest
    ''' dereferences it directly, so it must be assigned before Butt_Config is used; any exception
    ''' there is caught in Butt_Config_Click and shown as configuration not complete.
    ''' </summary>
    Public Property comport() As clsComm
        Get
            Return myComms
        End Get
        Set(ByVal value As clsComm)
            myComms = value
        End Set
    End Property

    ''' <summary>
    ''' Resets the UI to its starting state, with every warning, result icon and verify detail label
    ''' hidden.
    ''' </summary>
    Private Sub Label_Setup()
        'Hide all the warning labels
        Lab_NoVehMake.Hide()
        Lab_NoVehModel.Hide()
        Lab_NoVehYear.Hide()
        Lab_ConfigComp.Hide()
        Lab_ConfigNotComp.Hide()
        Lab_ConfigProg.Hide()
        Lab_NoTool.Hide()
        ImgYes.Hide()
        ImgNo.Hide()
        Lab_WrongTacho.Hide()
        Lab_Verify.Hide()
        Lab_NoVehSer.Hide()
        Lab_NoSerFound.Hide()
    End Sub

    Private Sub VersionLab()
        Lab_VersNo.Text = "Blah"
    End Sub

    ''' <summary>
    ''' Fills the make list once at load with the distinct VehicleMake values in ConfigList. An
    ''' empty table leaves the list empty, and a database error is only reported in a message box.
    ''' </summary>
    Private Sub VehMake_Populate()
        Try
            cn = New OleDb.OleDbConnection(ConString)
            cn.Open()
            cmd = New OleDb.OleDbCommand("SELECT DISTINCT VehicleMake FROM ConfigList", cn)
            dr = cmd.ExecuteReader

            'Read the entire table column VehicleMake
            If dr.HasRows Then
                While dr.Read()
                    Combo_VehicleMake.Items.Add(dr("VehicleMake"))
                End While
            End If

            dr.Close()
            cn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the cascade over: the model list is reloaded for the new make and the year list is
    ''' emptied, because a year only applies to a chosen model. Clearing a DropDownList leaves its
    ''' Text empty, and Butt_Config's empty-string checks rely on that.
    ''' </summary>
    Private Sub Combo_VehicleMake_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo_VehicleMake.SelectedIndexChanged
        Me.AcceptButton = Butt_Config
        'hides all message labels
        Lab_NoVehMake.Hide()

        Lab_ConfigComp.Hide()
        Lab_ConfigNotComp.Hide()
        Lab_ConfigProg.Hide()
        ImgYes.Hide()
        ImgNo.Hide()
        Lab_NoTool.Hide()

        'Sets the local variable 'strMake' to the selected value from the comboMake combobox
        Dim strMake As String = Combo_VehicleMake.Text
        'Clears the comboModel combobox
        Combo_VehicleModel.Items.Clear()
        'Clears the combobox combo_Year_Config
        Combo_VehicleYear.Items.Clear()

        Try
            cn = New OleDb.OleDbConnection(ConString)
            cn.Open()
            cmd = New OleDb.OleDbCommand("SELECT DISTINCT VehicleModel FROM ConfigList WHERE VehicleMake = ?", cn)
            ' OLE DB binds ? placeholders by position, not by name, so parameters must be added in
            ' the same order as the placeholders appear in the SQL.
            cmd.Parameters.AddWithValue("@VehicleMake", strMake)
            dr = cmd.ExecuteReader

            If dr.HasRows Then
                While dr.Read()
                    Combo_VehicleModel.Items.Add(dr("VehicleModel"))
                End While
            End If

            dr.Close()
            cn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the distinct years for the current make and model pair. The year list is emptied first
    ''' so that a year from the previous model cannot stay selected.
    ''' </summary>
    Private Sub Combo_VehicleModel_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo_VehicleModel.SelectedIndexChanged
        Lab_NoTool.Hide()
        'Hide any necessary labels
        Lab_NoVehModel.Hide()

        Me.AcceptButton = Butt_Config
        Lab_ConfigComp.Hide()
        Lab_ConfigNotComp.Hide()
        Lab_ConfigProg.Hide()
        ImgYes.Hide()
        ImgNo.Hide()

        'Initialize the local variables strMake and strModel
        Dim strMake As String = Combo_VehicleMake.Text
        Dim strModel As String = Combo_VehicleModel.Text

        'Clears the combobox year
        Combo_VehicleYear.Items.Clear()

        'Fills the year combobox with data from the database
        Try
            cn = New OleDb.OleDbConnection(ConString)
            cn.Open()
            'Retrieves the 'VehicleYear' information from the ConfigList table
            cmd = New OleDb.OleDbCommand("SELECT DISTINCT VehicleYear FROM ConfigList WHERE VehicleMake = ? AND VehicleModel = ? ;", cn)
            ' Added in placeholder order: make first, then model.
            cmd.Parameters.AddWithValue("@VehicleMake", strMake)
            cmd.Parameters.AddWithValue("@VehicleModel", strModel)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read()
                    Combo_VehicleYear.Items.Add(dr("VehicleYear"))
                End While
            End If

            dr.Close()
            cn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Picking a year only clears the missing-year warning; nothing is queried until Butt_Config is
    ''' pressed.
    ''' </summary>
    Private Sub Combo_VehicleYear_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo_VehicleYear.SelectedIndexChanged

        Lab_NoVehYear.Hide()

    End Sub

    ''' <summary>
    ''' Checks the three selections in the order make, model, year and shows the first one that is
    ''' missing. Otherwise SendRequest runs the serial exchange and fills SerialNo and ConfigID by
    ''' reference. The serial's range then decides whether it is written to SerialList, reported as
    ''' not complete, or reported as a wrong tacho.
    ''' </summary>
    Private Sub Butt_Config_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Butt_Config.Click
        Dim VehAdr As Integer

        'Hide any other unnecessary labels
        Lab_NoTool.Hide()
        Lab_NoVehYear.Hide()
        Lab_ConfigComp.Hide()
        Lab_ConfigNotComp.Hide()
        Lab_WrongTacho.Hide()
        ImgYes.Hide()
        ImgNo.Hide()

        Lab_ConfigProg.Show()
        ' Refresh forces an immediate repaint, because the serial exchange that follows runs on
        ' the UI thread and nothing else is painted until it returns.
        Lab_ConfigProg.Refresh()
        ImgLogo.Refresh()

        Dim strMake As String = Combo_VehicleMake.Text
        Dim strModel As String = Combo_VehicleModel.Text
        Dim strYear As String = Combo_VehicleYear.Text
        ' Starts at zero, so if the reply fails its checksum SerialNo stays 0 and none of the
        ' range branches below runs.
        Dim SerialNo As Double = 0.0
        Dim ConfigID As Double

        'Check if any vehicle details were not selected
        If strMake = "" Then
            Lab_ConfigProg.Hide()
            Lab_NoVehMake.Show()
        ElseIf strModel = "" Then
            Lab_ConfigProg.Hide()
            Lab_NoVehModel.Show()
        ElseIf strYear = "" Then
            Lab_ConfigProg.Hide()
            Lab_NoVehYear.Show()
        Else
            'Recieve the vehicle details (Config no. and request address)
            Try
                'Send com signals
                SendRequest(SerialNo, ConfigID, VehAdr, strMake, strModel, strYear)
            Catch ex As Exception
                ' Any exception that escapes SendRequest, such as a port that fails to open, a tool
                ' that does not reply or a VehADR above 255, ends up here: the port is closed again
                ' and the not-complete state shown.
                If myComms.ExSerialPort IsNot Nothing Then myComms.ExSerialPort.Close()
                Lab_WrongTacho.Hide()
                Lab_NoTool.Hide()
                Lab_NoVehYear.Hide()
                Lab_ConfigComp.Hide()
                Lab_ConfigNotComp.Show()
                ImgYes.Hide()
                ImgNo.Show()
                Lab_ConfigProg.Hide()
                Butt_Config.Enabled = True

                Exit Sub
            End Try

            Try
                'Check if the Tacho has been replaced with a new one i.e If the TachoSerialNo does not exist in the DB
                If SerialNo > 0 And SerialNo < 888888887 Then
                    cn = New OleDb.OleDbConnection(ConString)
                    cn.Open()
                    ' Every SerialList row is read and compared in code; the SQL does not filter
                    ' by serial.
                    cmd = New OleDb.OleDbCommand("SELECT * FROM SerialList;", cn)

                    dr = cmd.ExecuteReader
                    Dim found As Boolean = False
                    If dr.HasRows Then
                        While dr.Read()
                            'If the TachoSerialNo exists then update its details accordingly
                            If dr("TachoSerialNo") = SerialNo Then
                                dr.Close()
                                cmd = New OleDb.OleDbCommand("UPDATE SerialList SET ConfigID = ? , VehicleMake = ? , VehicleModel = ? , VehicleYear = ? WHERE TachoSerialNo = ? ;", cn)
                                cmd.Parameters.AddWithValue("@ConfigID", ConfigID)
                                cmd.Parameters.AddWithValue("@VehicleMake", strMake)
                                cmd.Parameters.AddWithValue("@VehicleModel", strModel)
                                cmd.Parameters.AddWithValue("@VehicleYear", strYear)
                                cmd.Parameters.AddWithValue("@TachoSerialNo", SerialNo)
                                cmd.ExecuteNonQuery()
                                found = True
                                Exit While
                            End If
                        End While

                        'Else if the TachoSerialNo does not exist, enter it into the DB
                        If Not found Then
                            dr.Close()
                            ' Reached when rows exist but none matched; the parameters follow the
                            ' column list order.
                            cmd = New OleDb.OleDbCommand("INSERT INTO SerialList (TachoSerialNo, ConfigID, VehicleMake, VehicleModel, VehicleYear) VALUES (? , ? , ? , ? , ?) ;", cn)
                            cmd.Parameters.AddWithValue("@TachoSerialNo", SerialNo)
                            cmd.Parameters.AddWithValue("@ConfigID", ConfigID)
                            cmd.Parameters.AddWithValue("@VehicleMake", strMake)
                            cmd.Parameters.AddWithValue("@VehicleModel", strModel)
                            cmd.Parameters.AddWithValue("@VehicleYear", strYear)

                            cmd.ExecuteNonQuery()
                        End If
                    Else
                        ' SerialList is empty, so there is nothing to compare and the serial is
                        ' inserted directly.
                        cmd = New OleDb.OleDbCommand("INSERT INTO SerialList (TachoSerialNo, ConfigID, VehicleMake, VehicleModel, VehicleYear) VALUES (? , ? , ? , ? , ?) ;", cn)
                        cmd.Parameters.AddWithValue("@TachoSerialNo", SerialNo)
                        cmd.Parameters.AddWithValue("@ConfigID", ConfigID)
                        cmd.Parameters.AddWithValue("@VehicleMake", strMake)
                        cmd.Parameters.AddWithValue("@VehicleModel", strModel)
                        cmd.Parameters.AddWithValue("@VehicleYear", strYear)

                        cmd.ExecuteNonQuery()
                    End If

                    'Configuration completed
                ElseIf SerialNo > 888888887 And SerialNo < 999999997 Then
                    ' Replaces the status that SendRequest showed with the not-complete state.
                    SetControlsConfigNotComplete()
                ElseIf SerialNo > 999999998 Then
                    SetControlsWrongTacho()

                End If

                cn.Close()
                dr.Close()

            Catch ex As Exception
                dr.Close()
                cn.Close()
                MsgBox(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Works in two phases. It first looks up ConfigID and VehicleADR for the selection, then runs
    ''' three request-reply exchanges on the port: start, configuration write and stop. SerialNo,
    ''' ConfigID and VehADR are ByRef so the caller sees the lookup and decoding results, and the
    ''' method also sets the result labels itself.
    ''' </summary>
    Public Sub SendRequest(ByRef SerialNo As Double, ByRef ConfigID As Double, ByRef VehADR As Integer, ByVal VehMake As String, ByVal VehModel As String, ByVal VehYear As String)
        'Query the vehicle make, model and year and pick up the corresponding request address
        Try
            cn = New OleDb.OleDbConnection(ConString)
            cn.Open()
            cmd = New OleDb.OleDbCommand("SELECT DISTINCT * FROM ConfigList WHERE VehicleMake = ? AND VehicleModel = ? AND VehicleYear = ? ;", cn)
            cmd.Parameters.AddWithValue("@VehicleMake", VehMake)
            cmd.Parameters.AddWithValue("@VehicleModel", VehModel)
            cmd.Parameters.AddWithValue("@VehicleYear", VehYear)
            dr = cmd.ExecuteReader

            If dr.HasRows Then
                ' If several rows match, the last row read wins. If none match, ConfigID and
                ' VehADR keep the caller's values, which are zero here.
                While dr.Read()
                    ConfigID = dr("ConfigID")
                    VehADR = dr("VehicleADR")
                End While
            End If

            cn.Close()
            dr.Close()

        Catch ex As Exception
            ' A database error is reported and passed on, so nothing is sent to the tool.
            MsgBox(ex.Message)
            Throw
        End Try

        'Set up message flags and temp values for messages
        Dim MessageGen As Byte()
        Dim MessageRx As Byte()
        Dim LengthGen As Integer
        Dim DayStamp, MonthStamp, YearStamp As String
        Dim DateString As String
        Dim messageGood As Boolean = False

        'Define and open the serial port defined in the DLL
        Dim TachoPort As ExSerialPort
        TachoPort = myComms.ExSerialPort

        'Set InBuffer number of bytes before event is fired
        TachoPort.ReceivedBytesThreshold = 6
        ' Opening the port and then discarding its input buffer means BytesToRead counts only the
        ' reply to the frame about to be written.
        TachoPort.Open()
        'Clears the buffer
        TachoPort.DiscardInBuffer()

        ' ****************************************************************************************************
        ' Send Start Comm Message
        TachoPort.Write(StartCommSend, 0, StartCommSend.Length)
        'Make sure read buffer is longer than the threshold by 1
        MessageRx = New Byte(TachoPort.ReceivedBytesThreshold) {}
        ' Busy-waits on the UI thread until BytesToRead reaches the threshold, which is 6 bytes for
        ' the start reply. A tool that gives fewer within 5 seconds ends the exchange with a
        ' TimeoutException.
        Dim receiveBufferRxdFlag = False
        Dim replyDue As Date = Now.AddSeconds(5)
        While Not receiveBufferRxdFlag
            If TachoPort.BytesToRead >= TachoPort.ReceivedBytesThreshold Then
                receiveBufferRxdFlag = True
            ElseIf Now > replyDue Then
                Throw New TimeoutException("The tool did not reply")
            End If
        End While
        ' VB array bounds are upper indices, so New Byte(6) holds 7 bytes, of which 6 are filled
        ' here.
        TachoPort.Read(MessageRx, 0, TachoPort.ReceivedBytesThreshold)
        'Clears the buffer
        TachoPort.DiscardInBuffer()

        'Verify that response by Tachograph to our start communications message is correct
        If MessageRx(0) = &H80 AndAlso MessageRx(1) = &H3 Then
            ' A mismatch only raises a message box; the configuration write below is still sent.
            If MessageRx(2) <> &HC1 Then
                MsgBox("Tool not accepting Comms")
            End If
        End If

        'Current date stamp
        DayStamp = Now.Day
        MonthStamp = Now.Month
        YearStamp = Now.Year

        ' Pads day and month to two digits so DateString always has the fixed dd/MM/yyyy layout:
        ' day at positions 0-1, month at 3-4 and year at 6-9. Day 5, for example, becomes "05".
        If DayStamp < 10 Then DayStamp = "0" & DayStamp
        If MonthStamp < 10 Then MonthStamp = "0" & MonthStamp
        DateString = DayStamp & "/" & MonthStamp & "/" & YearStamp

        ' ****************************************************************************************************
        ' Send Configuration Write message and display response
        Dim checkSum As Integer = 0
        ' Frame layout: bytes 0-3 are a fixed header, 4-5 hold ConfigID as high and low byte, 6
        ' holds VehADR, 7-12 hold the date as ASCII in year-month-day order using only the last
        ' two year digits, and 13 holds the checksum.
        LengthGen = 14
        ReDim MessageGen(LengthGen - 1)
        MessageGen(0) = &H80
        MessageGen(1) = &HB
        MessageGen(2) = &H36
        MessageGen(3) = &H1
        ' Only the low 16 bits of ConfigID are sent; e.g. ConfigID 300 (0x012C) gives byte 4 = 1
        ' and byte 5 = 0x2C.
        MessageGen(4) = Convert.ToByte((ConfigID And &HFF00) / 256)
        MessageGen(5) = Convert.ToByte(ConfigID And &HFF)
        ' Convert.ToByte throws OverflowException when VehADR is above 255, and the exception
        ' propagates to Butt_Config_Click.
        MessageGen(6) = Convert.ToByte(VehADR)
        ' Convert.ToByte on a Char gives its character code, so the digit '5' is sent as 0x35.
        MessageGen(7) = Convert.ToByte(DateString(8))
        MessageGen(8) = Convert.ToByte(DateString(9))
        MessageGen(9) = Convert.ToByte(DateString(3))
        MessageGen(10) = Convert.ToByte(DateString(4))
        MessageGen(11) = Convert.ToByte(DateString(0))
        MessageGen(12) = Convert.ToByte(DateString(1))
        MessageGen(13) = 0
        ' The checksum is the sum of bytes 0-12 truncated to 8 bits; e.g. a sum of 0x2A7 sends
        ' 0xA7.
        For I As Byte = 0 To 12
            checkSum = checkSum + MessageGen(I)
        Next I
        MessageGen(13) = Convert.ToByte(checkSum And &HFF)

        TachoPort.Close()
        ' The configuration reply is expected to be 17 bytes (14 + 3). The port is reopened and
        ' drained so that leftover bytes from the start reply cannot count towards them.
        TachoPort.ReceivedBytesThreshold = LengthGen + 3
        TachoPort.Open()
        'Clears the buffer
        TachoPort.DiscardInBuffer()
        'Perform configuration write command send
        TachoPort.Write(MessageGen, 0, MessageGen.Length)
        'Set config flag to false
        messageGood = False
        'Check that buffer contains the required number of bytes 
        receiveBufferRxdFlag = False
        replyDue = Now.AddSeconds(5)
        While Not receiveBufferRxdFlag
            If TachoPort.BytesToRead >= TachoPort.ReceivedBytesThreshold Then
                receiveBufferRxdFlag = True
            ElseIf Now > replyDue Then
                Throw New TimeoutException("The tool did not reply")
            End If
        End While
        'Set the return message length
        MessageRx = New Byte(TachoPort.ReceivedBytesThreshold) {}
        ' The buffer holds 18 elements and 17 are filled; checkRxData reads indices 0 to 16.
        TachoPort.Read(MessageRx, 0, TachoPort.ReceivedBytesThreshold)
        'Clears the buffer
        TachoPort.DiscardInBuffer()
        'Check validity of the received message
        messageGood = checkRxData(SerialNo, ConfigID, TachoPort.ReceivedBytesThreshold, MessageRx)

        ' The result labels are set here, before the stop exchange, so they reflect only the
        ' configuration reply.
        If messageGood = True Then
            Lab_ConfigProg.Hide()
            Lab_ConfigComp.Show()
            ImgYes.Show()
        Else
            Lab_ConfigProg.Hide()
            Lab_ConfigNotComp.Show()
            ImgNo.Show()

        End If

        'Close the port to flush buffer
        TachoPort.Close()
        ' ****************************************************************************************************
        ' Send End Comm Message
        TachoPort.ReceivedBytesThreshold = 4
        ' The stop exchange waits for a 4-byte reply, which is read but never examined.
        TachoPort.Open()
        'Clears the buffer
        TachoPort.DiscardInBuffer()
        TachoPort.Write(StopCommSend, 0, StopCommSend.Length)
        MessageRx = New Byte(TachoPort.ReceivedBytesThreshold) {}

        'Check that buffer contains the required number of bytes 
        receiveBufferRxdFlag = False
        replyDue = Now.AddSeconds(5)

        While Not receiveBufferRxdFlag
            If TachoPort.BytesToRead >= TachoPort.ReceivedBytesThreshold Then
                receiveBufferRxdFlag = True
            ElseIf Now > replyDue Then
                Throw New TimeoutException("The tool did not reply")
            End If
        End While
        TachoPort.Read(MessageRx, 0, TachoPort.ReceivedBytesThreshold)
        'Clears the buffer
        TachoPort.DiscardInBuffer()
        'Close the port
        TachoPort.Close()


    End Sub

    ''' <summary>
    ''' Validates the configuration reply and decodes the unit serial. The low byte of the sum of
    ''' bytes 0 to length-2 must equal the byte after them, and byte 0 must be 0x80. Byte 2 then
    ''' picks the case: 0x76 requires the ConfigID echoed in bytes 4-5 to match before the serial is
    ''' decoded and True returned, while 0x7F still decodes the serial but returns False. Every
    ''' other case leaves SerialNo untouched and returns False.
    ''' </summary>
    Private Function checkRxData(ByRef SerialNo As Double, ByVal ConfigID As Double, ByVal length As Byte, ByRef message As Byte()) As Boolean
        'Check the CheckSum of the received message and if correct, then decode the message contents
        Dim checkSum As Byte
        Dim sum As Integer
        Dim ConfigRx As Integer
        Dim LastSummed As Byte
        Dim Counter As Byte
        Dim messageGood As Boolean = False
        LastSummed = length - 2
        sum = 0

        ' For length 17 the loop sums bytes 0 to 15; after Next, Counter is 16, the index of the
        ' checksum byte compared below.
        For Counter = 0 To LastSummed
            sum = sum + message(Counter)
        Next Counter

        ' Masking with &HFF before Convert.ToByte keeps the value within 0-255, so the conversion
        ' cannot overflow.
        checkSum = Convert.ToByte(sum And &HFF)

        'Verify check sum is correct for received message (the check sum byte follows the summed bytes)
        If checkSum = message(Counter) Then
            'If positive response is flagged as positive
            If message(0) = &H80 Then
                If message(2) = &H76 Then
                    'Compare the ConfigID values sent and received
                    ConfigRx = message(4) * &H100 + message(5)
                    'If successful, change the config result to true and decode the serial number
                    If ConfigID = ConfigRx Then
                        ' Bytes 7-15 hold nine ASCII digits, most significant first. Subtracting
                        ' 48, the code of '0', gives each digit, so the text "123456789" decodes
                        ' to 123456789.
                        SerialNo = (message(7) - 48) * 100000000
                        SerialNo = SerialNo + (message(8) - 48) * 10000000
                        SerialNo = SerialNo + (message(9) - 48) * 1000000
                        SerialNo = SerialNo + (message(10) - 48) * 100000
                        SerialNo = SerialNo + (message(11) - 48) * 10000
                        SerialNo = SerialNo + (message(12) - 48) * 1000
                        SerialNo = SerialNo + (message(13) - 48) * 100
                        SerialNo = SerialNo + (message(14) - 48) * 10
                        SerialNo = SerialNo + (message(15) - 48)
                        messageGood = True
                    End If
                ElseIf message(2) = &H7F Then
                    'If negative response is flagged as negative
                    SerialNo = (message(7) - 48) * 100000000
                    ' Same decoding as the positive case, so the caller still gets a serial to
                    ' range-check even though the function returns False.
                    SerialNo = SerialNo + (message(8) - 48) * 10000000
                    SerialNo = SerialNo + (message(9) - 48) * 1000000
                    SerialNo = SerialNo + (message(10) - 48) * 100000
                    SerialNo = SerialNo + (message(11) - 48) * 10000
                    SerialNo = SerialNo + (message(12) - 48) * 1000
                    SerialNo = SerialNo + (message(13) - 48) * 100
                    SerialNo = SerialNo + (message(14) - 48) * 10
                    SerialNo = SerialNo + (message(15) - 48)
                    messageGood = False
                End If
            End If
        End If

        Return messageGood
    End Function

    ''' <summary>
    ''' Clicking the serial box clears the previous verify result and the box itself, and makes
    ''' Enter trigger Butt_Verify.
    ''' </summary>
    Private Sub Text_TachoSerialNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text_TachoSerialNo.Click
        'Set the all feedback labels and contents to null
        Lab_NoVehSer.Hide()
        Lab_NoSerFound.Hide()
        Lab_Verify.Hide()
        Lab_VehMake.Text = ""
        Lab_VehModel.Text = ""
        Lab_VehYear.Text = ""
        Text_TachoSerialNo.Text = ""
        Me.AcceptButton = Butt_Verify
    End Sub

    ''' <summary>
    ''' Same reset as the Click handler, but this one runs whenever the box gains focus, whether by
    ''' keyboard or by mouse.
    ''' </summary>
    Private Sub Text_TachoSerialNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text_TachoSerialNo.Enter
        'Set the all feedback labels and contents to null
        Lab_NoVehSer.Hide()
        Lab_NoSerFound.Hide()
        Text_TachoSerialNo.Text = ""
        Lab_Verify.Hide()
        Lab_VehMake.Text = ""
        Lab_VehModel.Text = ""
        Lab_VehYear.Text = ""
        Me.AcceptButton = Butt_Verify
    End Sub

    ''' <summary>
    ''' Only backspace (code 8) and the digits 0-9 (codes 48-57) reach the text box; setting Handled
    ''' to True discards every other typed character.
    ''' </summary>
    Private Sub Text_TachoSerialNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text_TachoSerialNo.KeyPress
        'Declare KeyAscii variable and set to the key value from the keypress event argument e
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        'If number from 0 to 9 has been pressed, don't set the handled state (i.e. allow the number to be written into the box normally),
        'Else, do not allow the number to be written into the box, even if it is pressed
        If KeyAscii = 8 OrElse (KeyAscii >= 48 AndAlso KeyAscii <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    'Verify functionality start

    Private Sub Butt_Verify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Butt_Verify.Click
        'Define a local variable to hold the serial num entered into the Text_TachoSerialNo textbox
        Dim TSerialNo As String
        ' Typed input is limited to digits, but the box can still be empty. IsNumeric separates
        ' that case, which shows the no-serial warning, from a real lookup.
        TSerialNo = Text_TachoSerialNo.Text

        'If the serial number has been entered
        If IsNumeric(TSerialNo) Then
            'Read the database
            Try
                cn = New OleDb.OleDbConnection(ConString)
                cn.Open()

                'Check that the TachoSerialNo is present in the DB
                'Select * from the SerialList table in the database where the entered serial number matches to entry in the DB
                cmd = New OleDb.OleDbCommand("SELECT * FROM SerialList WHERE TachoSerialNo = ? ;", cn)
                ' The serial is bound as a Double, the same type Butt_Config_Click uses when
                ' inserting it.
                cmd.Parameters.AddWithValue("@TachoSerialNo", CDbl(TSerialNo))
                dr = cmd.ExecuteReader

                'If rows are read
                If dr.HasRows Then
                    ' If the serial appears in several rows, the labels end up showing the last
                    ' one.
                    While dr.Read()
                        'Set the contents of the labels accordingly
                        Lab_Verify.Show()
                        Lab_VehMake.Text = dr("VehicleMake")
                        Lab_VehModel.Text = dr("VehicleModel")
                        Lab_VehYear.Text = dr("VehicleYear")
                    End While
                Else
                    'Otherwise, error
                    Lab_Verify.Hide()
                    Lab_VehMake.Text = ""
                    Lab_VehModel.Text = ""
                    Lab_VehYear.Text = ""
                    Lab_NoSerFound.Show()
                    dr.Close()
                    cn.Close()
                    Exit Sub
                End If

                cn.Close()
                dr.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            'If no serial value is entered, send error
        Else
            Lab_Verify.Hide()
            Lab_VehMake.Text = ""
            Lab_VehModel.Text = ""
            Lab_VehYear.Text = ""
            Lab_NoVehSer.Show()
        End If

    End Sub

    'Verify functionality end


    Private Sub ImgLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImgLogo.Click
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub
    
    Private Sub Butt_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butt_About.Click
        ' Shown modally, so the main form is blocked until the box closes.
        frmAboutBox.ShowDialog()
    End Sub

    Private Sub Butt_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butt_Exit.Click
        ' End follows Close to end the process at once, whatever other forms or threads are still
        ' running.
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' When called from a non-UI thread, the method calls itself again on the UI thread through
    ''' Invoke. Otherwise it shows the not-complete state and re-enables every input control so
    ''' another attempt can be made.
    ''' </summary>
    Private Sub SetControlsConfigNotComplete()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SetControlsConfigNotComplete))
        Else
            Lab_WrongTacho.Hide()
            Lab_NoTool.Hide()
            Lab_NoVehYear.Hide()
            Lab_ConfigComp.Hide()
            Lab_ConfigNotComp.Show()
            ImgYes.Hide()
            ImgNo.Show()
            Lab_ConfigProg.Hide()
            Butt_Config.Enabled = True
            Combo_VehicleMake.Enabled = True
            Combo_VehicleModel.Enabled = True
            Combo_VehicleYear.Enabled = True
            Text_TachoSerialNo.Enabled = True
            Butt_Verify.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same Invoke pattern. It shows only the wrong-tacho label, hides both result icons
    ''' and re-enables every input control.
    ''' </summary>
    Private Sub SetControlsWrongTacho()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SetControlsWrongTacho))
        Else
            Lab_WrongTacho.Show()
            Lab_NoTool.Hide()
            Lab_NoVehYear.Hide()
            Lab_ConfigComp.Hide()
            Lab_ConfigNotComp.Hide()
            ImgYes.Hide()
            ImgNo.Hide()
            Lab_ConfigProg.Hide()
            Butt_Config.Enabled = True
            Combo_VehicleMake.Enabled = True
            Combo_VehicleModel.Enabled = True
            Combo_VehicleYear.Enabled = True
            Text_TachoSerialNo.Enabled = True
            Butt_Verify.Enabled = True
        End If
    End Sub
End Class
