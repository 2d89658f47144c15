' Stand-in for the PICkit Serial USB device and its driver library (not the real driver): it opens
' no hardware. The nodes on its LIN bus come from the file that PICKITS_LIN_BUS names (see LIN.vb).
Public Class Device

    Friend Shared IsOpen As Boolean
    Friend Shared Clock As Stopwatch 'Time of the reported frames, in seconds since Initialize_PICkitSerial

    Public Shared Function Initialize_PICkitSerial() As Boolean
        IsOpen = True
        Clock = Stopwatch.StartNew()
        Return True
    End Function

    ''' <summary>Closes the device. No frame is reported after it returns.</summary>
    Public Shared Sub Cleanup()
        LIN.StopReporting()
        LIN.Configured = False
        IsOpen = False
    End Sub

    ''' <summary>Drops the chosen mode and the frames not yet reported; the device stays configured.</summary>
    Public Shared Sub Reset_Control_Block()
        LIN.StopReporting()
    End Sub

End Class
