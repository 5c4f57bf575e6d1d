' Drives Configure against the Tool helper process, which links a pseudo-terminal at /dev/ttyUSB0
' and answers with the serial it is given. Each test rebuilds the database and creates the Tool
' before OpenMain, so that CommSearch can find it. Using disposes in reverse order, so the window
' closes before the tool is killed. Results are read back from SerialList through sqlite3 and from
' the hex lines the tool printed for each frame. The last test calls checkRxData directly with
' replies built by hand.
Imports System.Reflection
Imports Xunit

Public Class ToolTests

    <Fact>
    Public Sub ConfigureSendsTheVehicleAndRecordsTheToolsSerial()
        FreshDatabase()
        ' Choose sets make, model and year in that order, because each list is filled from the
        ' choice before it.
        Using tool As New Tool("123456789"), frm As FrmMain = Choose(OpenMain(), "DAF", "XF", "2015")
            frm.Butt_Config.PerformClick()

            Assert.True(frm.Lab_ConfigComp.Visible AndAlso frm.ImgYes.Visible)
            Assert.False(frm.Lab_ConfigNotComp.Visible OrElse frm.ImgNo.Visible OrElse frm.Lab_ConfigProg.Visible)
            ' sqlite3 prints the serial and ConfigID with .0, as floating values; 102 is the
            ' ConfigID that the sent frame carries for DAF XF 2015.
            Assert.Equal("123456789.0|102.0|DAF|XF|2015", Sql("SELECT * FROM SerialList;"))
            ' ConfigID 102 and VehicleADR 238 from ConfigList, then today's date as ASCII yyMMdd.
            Dim sent As String = "80 0B 36 01 00 66 EE " & BitConverter.ToString(Text.Encoding.ASCII.GetBytes(Now.ToString("yyMMdd"))).Replace("-", " ")
            ' The second byte 0B makes the frame 11 + 3 = 14 bytes: the 13 listed here plus a
            ' checksum, hence StartsWith. Received(5) polls until at least five frames are logged.
            Assert.Contains(tool.Received(5), Function(frame) frame.StartsWith(sent))

            ' The same serial again updates its row.
            Choose(frm, "Volvo", "FH", "2016").Butt_Config.PerformClick()
            ' There is still a single row, now holding Volvo FH 2016 and ConfigID 1025.
            Assert.Equal("123456789.0|1025.0|Volvo|FH|2016", Sql("SELECT * FROM SerialList;"))
        End Using
    End Sub

    <Fact>
    Public Sub ConfigureAddsAnotherToolsSerialBesideTheRecordedOnes()
        FreshDatabase()
        Sql("INSERT INTO SerialList VALUES (555000111, 300, 'DAF', 'CF', '2014');")
        Using tool As New Tool("123456789"), frm As FrmMain = Choose(OpenMain(), "DAF", "CF", "2014")
            frm.Butt_Config.PerformClick()
            ' ORDER BY fixes the row order, and sqlite3 separates rows with a line feed; the row
            ' that was already recorded stays as it was.
            Assert.Equal("123456789.0|300.0|DAF|CF|2014" & vbLf & "555000111.0|300.0|DAF|CF|2014", Sql("SELECT * FROM SerialList ORDER BY TachoSerialNo;"))
        End Using
    End Sub

    <Fact>
    Public Sub ConfigureReportsSerialsOutsideTheRecordedRange()
        FreshDatabase()
        ' Configuring with 888888888 must show not complete, and with 999999999 a wrong tacho;
        ' neither serial may be stored.
        Using first As New Tool("888888888"), frm As FrmMain = Choose(OpenMain(), "DAF", "XF", "2015")
            frm.Butt_Config.PerformClick()
            Assert.True(frm.Lab_ConfigNotComp.Visible AndAlso frm.ImgNo.Visible)
            Assert.False(frm.Lab_ConfigComp.Visible OrElse frm.ImgYes.Visible)
            ' The first tool's process is killed before the second one links its own
            ' pseudo-terminal at the same path.
            first.Dispose()
            Using second As New Tool("999999999")
                frm.Butt_Config.PerformClick()
                Assert.True(frm.Lab_WrongTacho.Visible)
                Assert.False(frm.Lab_ConfigComp.Visible OrElse frm.Lab_ConfigNotComp.Visible OrElse frm.ImgYes.Visible OrElse frm.ImgNo.Visible)
            End Using
            Assert.Equal("", Sql("SELECT * FROM SerialList;"))
        End Using
    End Sub

    <Fact>
    Public Sub ConfigureSendsNothingWhenAChoiceIsMissingOrTheVehicleCannotBeLookedUp()
        FreshDatabase()
        Using tool As New Tool("123456789"), frm As FrmMain = OpenMain()
            ' Waits until at least two frames from the search during OpenMain are logged, so the
            ' baseline count is settled before any click.
            Dim frames As Integer = tool.Received(2).Count
            frm.Butt_Config.PerformClick()
            ' Missing choices are reported one at a time, in the order make, model, year.
            Assert.True(frm.Lab_NoVehMake.Visible)
            frm.Combo_VehicleMake.SelectedItem = "DAF"
            frm.Butt_Config.PerformClick()
            Assert.True(frm.Lab_NoVehModel.Visible)
            frm.Combo_VehicleModel.SelectedItem = "XF"
            frm.Butt_Config.PerformClick()
            Assert.True(frm.Lab_NoVehYear.Visible)
            Assert.False(frm.Lab_ConfigProg.Visible)

            ' All chosen, but the database is gone: the lookup fails, and each message box that it
            ' brings up is closed here.
            frm.Combo_VehicleYear.SelectedItem = "2015"
            ' With the file gone, the lookup cannot open the database.
            IO.File.Delete(DbPath)
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' The forms are copied with ToList, because closing a form
                                       ' changes OpenForms while the loop walks it.
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot frm).ToList()
                                           box.Close()
                                       Next
                                   End Sub
            timer.Start()
            frm.Butt_Config.PerformClick()
            timer.Dispose()
            Assert.True(frm.Lab_ConfigNotComp.Visible AndAlso frm.ImgNo.Visible)
            Assert.False(frm.Lab_ConfigComp.Visible OrElse frm.ImgYes.Visible)

            ' The pause gives any late frame time to arrive and be logged before the count is
            ' compared.
            Threading.Thread.Sleep(500)
            ' With no count given, Received returns at once, so an equal total means Configure
            ' sent nothing.
            Assert.Equal(frames, tool.Received().Count)
        End Using
    End Sub

    <Fact>
    Public Sub ASilentToolIsGivenUpAndItsPortLetGo()
        FreshDatabase()
        Using tool As New Tool("123456789"), frm As FrmMain = Choose(OpenMain(), "DAF", "XF", "2015")
            ' Silent at Configure: not complete, and once it answers again Configure works.
            tool.Signal("STOP")
            ' SIGSTOP freezes the tool, so no reply comes, and Configure has to give up instead of
            ' hanging.
            frm.Butt_Config.PerformClick()
            Assert.True(frm.Lab_ConfigNotComp.Visible AndAlso frm.ImgNo.Visible)
            tool.Signal("CONT")
            ' After CONT the tool reads the bytes queued while it was stopped; waiting for three
            ' logged frames lets it finish those before the next Configure.
            tool.Received(3)
            frm.Butt_Config.PerformClick()
            Assert.True(frm.Lab_ConfigComp.Visible AndAlso frm.ImgYes.Visible)

            ' Silent at the search: no tool, and its port is not held open.
            tool.Signal("STOP")
            ' A new search runs while the tool is frozen. A null ExSerialPort means no tool was
            ' found, and HeldOpen checks /proc/self/fd for a descriptor left on the tool's
            ' pseudo-terminal.
            Dim comms As New clsComm
            comms.CommSearch()
            Assert.Null(comms.ExSerialPort)
            Assert.False(tool.HeldOpen())
        End Using
    End Sub

    <Fact>
    Public Sub ConfigureWithNoToolFoundShowsNotComplete()
        FreshDatabase()
        Using frm As FrmMain = Choose(OpenMain(), "DAF", "XF", "2015")
            ' No Tool process runs in this test, so the search finds no port.
            Assert.Null(frm.comport.ExSerialPort)
            frm.Butt_Config.PerformClick()
            Assert.True(frm.Lab_ConfigNotComp.Visible AndAlso frm.ImgNo.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ReplyIsRefusedOnAWrongChecksumA7FOrAnotherConfigID()
        ' No database is needed, since only checkRxData is called on a window that is never shown.
        Using frm As New FrmMain
            Dim check As MethodInfo = GetType(FrmMain).GetMethod("checkRxData", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim reply = Function(service As Byte, configID As Integer, checksumOffset As Integer) As Byte()
                            ' The reply is 80, length 0E, the service byte, 01, the ConfigID's
                            ' high and low bytes (102 gives 00 66), EE and nine ASCII digits, then
                            ' a checksum and a trailing 0; 0x0E + 3 = 17 matches the length passed
                            ' below.
                            Dim bytes As New List(Of Byte) From {&H80, &HE, service, &H1, CByte(configID >> 8), CByte(configID And &HFF), &HEE}
                            bytes.AddRange(Text.Encoding.ASCII.GetBytes("123456789"))
                            ' An offset of 1 makes the checksum one too high.
                            bytes.Add(CByte((bytes.Sum(Function(b) b) + checksumOffset) And &HFF))
                            bytes.Add(0)
                            Return bytes.ToArray()
                        End Function
            Dim run = Function(message As Byte()) As Object()
                          ' The first argument is passed by reference, and Invoke copies its new
                          ' value back into args, so args(0) is the decoded serial; 102.0 is the
                          ' ConfigID that is expected.
                          Dim args As Object() = {0.0, 102.0, CByte(17), message}
                          Return {check.Invoke(frm, args), args(0)}
                      End Function

            Assert.Equal({True, 123456789.0}, run(reply(&H76, 102, 0)))
            Assert.Equal({False, 0.0}, run(reply(&H76, 102, 1)))
            ' A 7F reply still decodes the serial.
            Assert.Equal({False, 123456789.0}, run(reply(&H7F, 102, 0)))
            ' A reply carrying ConfigID 103, where 102 is expected, is refused and leaves the
            ' serial at 0.
            Assert.Equal({False, 0.0}, run(reply(&H76, 103, 0)))
        End Using
    End Sub
End Class
