Module modMain
    ''' <summary>
    ''' The start: finds the tool on a serial port, hands it to the main window and runs it.
    ''' </summary>
    Sub Main()
        Dim comms As New clsComm
        comms.CommSearch()
        Dim frm As New FrmMain
        frm.comport = comms
        Application.Run(frm)
    End Sub
End Module
