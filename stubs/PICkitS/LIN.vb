' Stand-in for the LIN class of the PICkit Serial driver library (not the real driver): the other
' nodes on its LIN bus are read from the plain text file that the environment variable
' PICKITS_LIN_BUS names, one frame a line: the ID, then its data bytes, decimal, separated by
' spaces (for example "5 1 2 255"). No setting or no file: a bus with no other node.
Imports System.IO
Imports System.Threading

Public Class LIN

    Public Delegate Sub LinFrameEvent(ByVal masterID As Byte, ByVal data As Byte(), ByVal length As Byte, ByVal ErrorCode As Byte, ByVal baud As UShort, ByVal Time As Double)
    Public Shared Event OnAnswer As LinFrameEvent
    Public Shared Event OnReceive As LinFrameEvent

    Private Enum LinMode
        None
        Listen
        Transmit
        DisplayAll
    End Enum

    Friend Shared Configured As Boolean
    Private Shared Mode As LinMode
    Private Shared Baud As UShort
    Private Shared Timeout As Integer
    Private Shared BaudDependent As Boolean
    Private Shared ReadOnly ReportLock As New Object
    Private Shared Generation As Integer 'Raised by StopReporting; a reporting thread of an older generation raises nothing

    Public Shared Function Configure_PICkitSerial_For_LIN() As Boolean
        StopReporting()
        Configured = Device.IsOpen
        If Configured Then
            Baud = 19200
            BaudDependent = True
        End If
        Return Configured
    End Function

    Public Shared Function SetModeListen() As Boolean
        Return SetMode(LinMode.Listen)
    End Function

    Public Shared Function SetModeTransmit() As Boolean
        Return SetMode(LinMode.Transmit)
    End Function

    Public Shared Function SetModeDisplayAll() As Boolean
        Return SetMode(LinMode.DisplayAll)
    End Function

    Public Shared Function Get_LIN_BAUD_Rate() As UShort
        Return If(Configured, Baud, CUShort(0))
    End Function

    Public Shared Function Change_LIN_BAUD_Rate(ByVal NewBaud As UShort) As Boolean
        If Configured Then Baud = NewBaud
        Return Configured
    End Function

    Public Shared Function Get_OnReceive_Timeout() As Integer
        'A baud-dependent timeout is the time of the longest LIN frame, 1.4 x (34 + 10 x 9) bit times
        If BaudDependent Then Return CInt(Math.Ceiling(1.4 * (34 + 10 * 9) * 1000 / Baud))
        Return Timeout
    End Function

    Public Shared Function Set_OnReceive_Timeout(ByVal NewTimeout As Integer) As Boolean
        If Configured Then
            Timeout = NewTimeout
            BaudDependent = False
        End If
        Return Configured
    End Function

    Public Shared Function OnReceive_Timeout_Is_Baud_Dependent() As Boolean
        Return BaudDependent
    End Function

    ''' <summary>Puts the header for masterID on the bus; the first frame of the bus file with that ID answers.</summary>
    Public Shared Function Transmit(ByVal masterID As Byte, ByVal data As Byte(), ByVal length As Byte, ByRef errorText As String) As Boolean
        If Not Configured Then
            errorText = "PICkit Serial is not configured for LIN"
            Return False
        End If
        If Mode <> LinMode.Transmit Then
            errorText = "PICkit Serial is not in Transmit mode"
            Return False
        End If
        Dim MyGeneration As Integer = Generation
        StartThread(Sub()
                        Dim Answer As Byte() = Nothing
                        For Each Frame In ReadBus()
                            If Frame(0) = masterID Then
                                Answer = Frame.Skip(1).ToArray()
                                Exit For
                            End If
                        Next
                        If Answer Is Nothing Then
                            Raise(MyGeneration, True, masterID, New Byte() {}, 1)
                        Else
                            Raise(MyGeneration, True, masterID, Answer, 0)
                        End If
                    End Sub)
        Return True
    End Function

    Friend Shared Sub StopReporting()
        SyncLock ReportLock
            Generation += 1
            Mode = LinMode.None
        End SyncLock
    End Sub

    Private Shared Function SetMode(ByVal NewMode As LinMode) As Boolean
        If Not Configured Then Return False
        StopReporting()
        Mode = NewMode
        If NewMode = LinMode.Transmit Then Return True
        'Listen and Display All report each frame on the bus once, in order
        Dim MyGeneration As Integer = Generation
        StartThread(Sub()
                        For Each Frame In ReadBus()
                            Thread.Sleep(Get_OnReceive_Timeout())
                            If Not Raise(MyGeneration, False, Frame(0), Frame.Skip(1).ToArray(), 0) Then Exit For
                        Next
                    End Sub)
        Return True
    End Function

    Private Shared Sub StartThread(ByVal Work As ThreadStart)
        Dim Worker As New Thread(Work)
        Worker.IsBackground = True
        Worker.Start()
    End Sub

    ''' <summary>Raises OnAnswer or OnReceive unless reporting stopped since MyGeneration; False when it did.</summary>
    Private Shared Function Raise(ByVal MyGeneration As Integer, ByVal IsAnswer As Boolean, ByVal ID As Byte, ByVal Data As Byte(), ByVal ErrorCode As Byte) As Boolean
        SyncLock ReportLock
            If MyGeneration <> Generation Then Return False
            Dim Time As Double = Device.Clock.Elapsed.TotalSeconds
            If IsAnswer Then
                RaiseEvent OnAnswer(ID, Data, CByte(Data.Length), ErrorCode, Baud, Time)
            Else
                RaiseEvent OnReceive(ID, Data, CByte(Data.Length), ErrorCode, Baud, Time)
            End If
            Return True
        End SyncLock
    End Function

    Private Shared Function ReadBus() As List(Of Byte())
        Dim Frames As New List(Of Byte())
        Dim BusFile As String = Environment.GetEnvironmentVariable("PICKITS_LIN_BUS")
        If String.IsNullOrEmpty(BusFile) OrElse Not File.Exists(BusFile) Then Return Frames
        For Each Line In File.ReadAllLines(BusFile)
            Dim Fields = Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If Fields.Length > 0 Then Frames.Add(Fields.Select(Function(Field) Byte.Parse(Field)).ToArray())
        Next
        Return Frames
    End Function

End Class
