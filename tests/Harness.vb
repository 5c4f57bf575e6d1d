Imports System.IO
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh database, the main window joined as the start joins it, and
''' sqlite3 to look into the database.
''' </summary>
Friend Module Harness
    Friend ReadOnly Root As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Harness).Assembly.Location), "..", "..", "..", ".."))
    Friend ReadOnly DbPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "/SE5000 Config System/se5kcs.dll"

    ''' <summary>
    ''' Makes the database anew from src/se5kcs.sql, as the README's install step does.
    ''' </summary>
    Friend Sub FreshDatabase()
        Directory.CreateDirectory(Path.GetDirectoryName(DbPath))
        File.Delete(DbPath)
        Sql(".read '" & Root & "/src/se5kcs.sql'")
    End Sub

    Friend Function Sql(ByVal command As String) As String
        Dim info As New ProcessStartInfo("sqlite3", """" & DbPath & """ """ & command & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>
    ''' As the start does: CommSearch, then the main window gets the clsComm as comport.
    ''' </summary>
    Friend Function OpenMain() As FrmMain
        Dim comms As New clsComm
        comms.CommSearch()
        Dim frm As New FrmMain
        frm.comport = comms
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Friend Function Choose(ByVal frm As FrmMain, ByVal make As String, ByVal model As String, ByVal year As String) As FrmMain
        frm.Combo_VehicleMake.SelectedItem = make
        frm.Combo_VehicleModel.SelectedItem = model
        frm.Combo_VehicleYear.SelectedItem = year
        Return frm
    End Function
End Module

''' <summary>
''' The tool's stand-in from stubs/tool, run on /dev/ttyUSB0 with the serial given; it keeps the
''' lines that the stand-in prints.
''' </summary>
Friend Class Tool
    Implements IDisposable
    Private ReadOnly process As Process
    Private ReadOnly lines As New List(Of String)
    Private ReadOnly linked As New ManualResetEvent(False)

    Friend Sub New(ByVal serial As String)
        Dim info As New ProcessStartInfo("mono", """" & Root & "/stubs/tool/bin/Release/net48/SE5000Tool.exe"" /dev/ttyUSB0 " & serial) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        process = Process.Start(info)
        AddHandler process.OutputDataReceived, Sub(sender, e)
                                                   If e.Data Is Nothing Then Return
                                                   SyncLock lines
                                                       lines.Add(e.Data)
                                                   End SyncLock
                                                   linked.Set()
                                               End Sub
        process.BeginOutputReadLine()
        Assert.True(linked.WaitOne(20000), "the tool's stand-in did not start")
    End Sub

    ''' <summary>
    ''' The frames that the stand-in has received, once it has printed at least count of them.
    ''' </summary>
    Friend Function Received(Optional ByVal count As Integer = 0) As List(Of String)
        For i As Integer = 0 To 100
            SyncLock lines
                Dim frames As List(Of String) = lines.Where(Function(l) l.StartsWith("<- ")).Select(Function(l) l.Substring(3)).ToList()
                If frames.Count >= count Then Return frames
            End SyncLock
            Thread.Sleep(50)
        Next
        Return Received()
    End Function

    ''' <summary>
    ''' Sends the stand-in a signal: STOP keeps it from answering, CONT lets it go on.
    ''' </summary>
    Friend Sub Signal(ByVal name As String)
        Diagnostics.Process.Start("kill", "-" & name & " " & process.Id).WaitForExit()
    End Sub

    Private Declare Function readlink Lib "libc" (ByVal path As String, ByVal buffer As Byte(), ByVal size As IntPtr) As IntPtr

    ''' <summary>
    ''' Whether this process holds the stand-in's pseudo-terminal open, named in its first line.
    ''' </summary>
    Friend Function HeldOpen() As Boolean
        Dim pts As String = lines(0).Split("("c, ")"c)(1)
        Dim target(255) As Byte
        Return Directory.GetFiles("/proc/self/fd").Any(Function(fd) Text.Encoding.ASCII.GetString(target, 0, Math.Max(0, readlink(fd, target, New IntPtr(target.Length)).ToInt32())) = pts)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not process.HasExited Then process.Kill()
        process.WaitForExit()
    End Sub
End Class
