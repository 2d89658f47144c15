Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports PICkitS
''' <summary>
''' This Form Demonstrates how to use the LIN class. 
''' </summary>
''' <remarks>
''' 
''' </remarks>
Partial Public Class Form1

    Private DisplayResultsLock As New Object 'Used to lock the display textbox.
    ''' <summary>
    ''' Assigning an instance to this WithEvents field attaches every method marked Handles
    ''' LinEvents. Setting it to Nothing detaches them.
    ''' </summary>
    Private WithEvents LinEvents As LIN 'Used to create event handlers for the LIN callback events

    Public Delegate Sub Threaded_Textbox_Update(ByVal pText As String, ByVal pColor As Color) 'Used if we try to call updatetextbox from another thread

    Public Sub RegisterEvents(ByVal s As LIN)
        LinEvents = s
    End Sub

    Public Sub UnregisterEvents()
        LinEvents = Nothing
    End Sub

    ''' <summary>
    ''' Callback routine for the OnAnswer event from the LIN class
    ''' </summary>
    ''' <param name="masterID"> Masters ID </param>
    ''' <param name="data"> Data sent or received </param>
    ''' <param name="length"> Length of data </param>
    ''' <param name="ErrorCode"> Any error code </param>
    ''' <param name="Baud"> Baud rate of current transmission </param>
    ''' <param name="Time"> Time at which last bit was transmitted </param>
    ''' <remarks> Except for baud and time all other fields are not updated if an error is reported under the TransCommStatus or other error fields</remarks>
    Private Sub HandleOnAnswer(ByVal masterID As Byte, ByVal data As Byte(), ByVal length As Byte, ByVal ErrorCode As Byte, ByVal baud As UShort, ByVal Time As Double) Handles LinEvents.OnAnswer
        Dim DataString As String = ""

        'Format the bytes of data received into a visible string
        For index = 0 To length - 1
            ' Only the first length bytes of data are shown, so data must hold at least that many.
            ' For length 0 the loop runs from 0 to -1 and the string stays empty. For example,
            ' bytes {1, 2, 255} with length 3 give "1 2 255 ".
            DataString = DataString & data(index).ToString & " "
        Next
        UpdateTextBox(vbCrLf & "OnAnswer . . . ." & vbCrLf & _
                      "ID: " & masterID.ToString & vbCrLf & _
                      "Length: " & length.ToString & vbCrLf & _
                      "Data: " & DataString & vbCrLf & _
                      "Baud: " & baud.ToString & vbCrLf & _
                      "Error Code: " & ErrorCode.ToString & vbCrLf & _
                      "Time: " & Time.ToString & vbCrLf & _
                      "End OnAnswer . . ." & vbCrLf & vbCrLf, Color.Green)
    End Sub

    ''' <summary>
    ''' Callback routine for the OnReceive event from the LIN class
    ''' </summary>
    ''' <param name="masterID"> Masters ID </param>
    ''' <param name="data"> Data sent or received </param>
    ''' <param name="length"> Length of data </param>
    ''' <param name="ErrorCode"> Any error code </param>
    ''' <param name="Baud"> Baud rate of current transmission</param>
    ''' <param name="Time"> Time at which last bit was transmitted</param>
    ''' <remarks> OnReceive event is fired on all tranmissions of valid ID headers. Except for the baud and time all other 
    ''' fields are not update if an error is reported under TransCommStatus or other error fields </remarks>
    Private Sub HandleOnReceive(ByVal masterID As Byte, ByVal data() As Byte, ByVal length As Byte, ByVal ErrorCode As Byte, ByVal Baud As UShort, ByVal Time As Double) Handles LinEvents.OnReceive
        Dim DataString As String = ""
        'Format the bytes of data received into a visible string
        For index = 0 To length - 1
            ' Only the first length bytes of data are shown, so data must hold at least that many.
            ' For length 0 the string stays empty.
            DataString = DataString & data(index).ToString & " "
        Next
        UpdateTextBox(vbCrLf & "OnReceive . . . ." & vbCrLf & _
                      "ID: " & masterID.ToString & vbCrLf & _
                      "Length: " & length.ToString & vbCrLf & _
                      "Data: " & DataString & vbCrLf & _
                      "Baud: " & Baud.ToString & vbCrLf & _
                      "Error Code: " & ErrorCode.ToString & vbCrLf & _
                      "Time: " & Time.ToString & vbCrLf & _
                      "End OnReceive . . ." & vbCrLf & vbCrLf, Color.Green)
    End Sub

    ''' <summary>
    ''' Form Load Event
    ''' </summary>
    ''' <remarks>
    ''' Initialize the PICkitSerial device.  If device found then check for errors and configure the device for LIN
    ''' </remarks>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        'Initialize the PICkitSerial device
        If Device.Initialize_PICkitSerial Then
            If LIN.Configure_PICkitSerial_For_LIN() Then
                UpdateTextBox("PICkit Serial correctly configured for LIN" & vbCrLf, Color.Black)
            Else
                UpdateTextBox("Error configuring PICkit Serial for LIN" & vbCrLf, Color.Red)

            End If

        Else
            UpdateTextBox("Error initializing PICkit Serial" & vbCrLf, Color.Red)
        End If

        'Register the events from the LIN class
        ' Events are attached even if initialization or configuration failed, so the handlers are
        ' live either way.
        RegisterEvents(New LIN)
    End Sub

    ''' <summary>
    ''' On closing of the form clean up the PICkitSerial
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed

        ' The device is cleaned up before the event handlers are detached.
        Device.Cleanup()
        UnregisterEvents()
    End Sub

    ''' <summary>
    ''' LIN Mode Listen Checked Event
    ''' </summary>
    ''' <remarks>
    ''' When the radio button is set to listen mode, check for any errors during these operations and if found clear the control block 
    ''' </remarks>
    Private Sub radioButton_LIN_Listen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioButton_LIN_Listen.CheckedChanged
        ' CheckedChanged fires for the button being cleared as well as the one being set. This
        ' test makes only the newly selected mode act.
        If Me.radioButton_LIN_Listen.Checked Then
            If LIN.SetModeListen Then
                UpdateTextBox("Mode set to Listen." & vbCrLf, Color.Black)
            Else
                UpdateTextBox("Error setting Listen mode." & vbCrLf, Color.Red)
                ' After a failed mode change the control block is reset, as the remarks describe.
                Device.Reset_Control_Block()
            End If
        End If
    End Sub

    ''' <summary>
    ''' LIN Mode Transmit Checked Event
    ''' </summary>
    ''' <remarks>
    ''' When the radio button is set to transmit mode, check for any errors during these operations and if found clear the control block 
    ''' </remarks>
    Private Sub radioButton_LIN_Transmit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioButton_LIN_Transmit.CheckedChanged
        ' Ignores the event raised when this button is cleared by another mode being chosen.
        If Me.radioButton_LIN_Transmit.Checked Then
            If LIN.SetModeTransmit Then
                UpdateTextBox("Mode set to Transmit." & vbCrLf, Color.Black)
            Else
                UpdateTextBox("Error setting Transmit mode." & vbCrLf, Color.Red)
                Device.Reset_Control_Block()
            End If
        End If
    End Sub

    ''' <summary>
    ''' LIN Mode Display All Checked Event
    ''' </summary>
    ''' <remarks>
    ''' When the radio button is set to Display All onreceive mode, check for any errors during these operations and if found clear the control block 
    ''' </remarks>
    Private Sub radioButton_Display_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioButton_Display_All.CheckedChanged
        ' Ignores the event raised when this button is cleared by another mode being chosen.
        If Me.radioButton_Display_All.Checked Then
            If LIN.SetModeDisplayAll Then
                UpdateTextBox("Mode set to Display All." & vbCrLf, Color.Black)
            Else
                UpdateTextBox("Error setting Display All mode." & vbCrLf, Color.Red)
                Device.Reset_Control_Block()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Function used for thread safe updating of the display textbox.
    ''' </summary>
    ''' <param name="pText">Formated string of text to be displayed/updated</param>
    ''' <param name="pColor">Color of text strings for updating the textbox. Color is applied to all updated text</param>
    ''' <remarks>
    ''' Textbox is formatted so that any information added to the textbox is RichTextFormat and all text added will be the colored as per user specifications
    ''' </remarks>
    Private Sub UpdateTextBox(ByVal pText As String, ByVal pColor As Color)
        'If this is happening on a different thread use Me.invoke to get back on the GUI thread
        If Me.InvokeRequired Then
            ' The delegate has the same signature as UpdateTextBox so BeginInvoke can call this
            ' method again on the GUI thread with the same arguments.
            Dim d As New Threaded_Textbox_Update(AddressOf UpdateTextBox)
            ' BeginInvoke queues the call and returns at once, so the caller does not wait for the
            ' display to update. Calls from the same thread are appended in the order they were
            ' posted.
            Me.BeginInvoke(d, New Object() {pText, pColor})
        Else
            ' Reached only when no invoke is required, so the display is changed on the thread
            ' that owns it. The lock keeps each append and caret move together.
            SyncLock DisplayResultsLock
                ' A scratch RichTextBox is used to turn plain text into RTF with one colour
                ' applied to all of it. The colour must be set after SelectAll or it covers
                ' nothing.
                Dim StringToAdd As New RichTextBox
                StringToAdd.Text = pText
                StringToAdd.SelectAll()
                StringToAdd.SelectionColor = pColor

                ' SelectedRtf replaces whatever is selected in the display. Text is appended only
                ' because the previous call left the caret at the end.
                RichTextBox_Display.SelectedRtf = StringToAdd.SelectedRtf
                StringToAdd.Dispose()
                ' Moves the caret past the new text so the next SelectedRtf call appends instead
                ' of overwriting.
                RichTextBox_Display.SelectionStart = RichTextBox_Display.Text.Length

                RichTextBox_Display.ScrollToCaret()
            End SyncLock
        End If

    End Sub

    ''' <summary>
    ''' Get Baud Button Click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' On get baud rate check for any errors and if found clear the control block.
    ''' </remarks>
    Private Sub Button_Get_Baud_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Get_Baud.Click
        Dim Baud_Rate As UShort = LIN.Get_LIN_BAUD_Rate
        ' A baud rate of zero is the failure marker here. Only a non-zero value is written back to
        ' the textbox.
        If Baud_Rate = 0 Then
            UpdateTextBox("Error getting Baud rate" & vbCrLf, Color.Red)
            Device.Reset_Control_Block()
        Else
            UpdateTextBox("Baud Rate is: " & Baud_Rate.ToString & vbCrLf, Color.Blue)
            TextBox_Baud.Text = Baud_Rate.ToString
        End If
       
    End Sub

    ''' <summary>
    ''' Set Baud button click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Check to see if baud rate chosen is between 1000 and 20000 then set the baud. 
    ''' If baud is above 8000 and PICkitSerial is set for 2 stop bits the communication might be unreliable. See datasheet for details.
    ''' </remarks>
    Private Sub Button_Set_Baud_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Set_Baud.Click
        ' A non-numeric entry, or one outside 0 to 65535, leaves baud at 0, so the range check refuses it.
        Dim baud As UShort
        UShort.TryParse(TextBox_Baud.Text, baud)
        
        'see datasheet for upper limit of baud
        If baud < 20001 And baud > 999 Then
            If LIN.Change_LIN_BAUD_Rate(baud) Then
                UpdateTextBox("Baud updated" & vbCrLf, Color.Blue)
            Else
                UpdateTextBox("Error updating baud" & vbCrLf, Color.Red)
                Device.Reset_Control_Block()
            End If
        Else
            UpdateTextBox("Baud must be bewteen 1000 and 20000 - Baud not updated." & vbCrLf, Color.Red)
        End If
    End Sub

    ''' <summary>
    ''' Get Timeout button click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_Get_Timeout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Get_Timeout.Click
        ' The value is shown and stored as milliseconds.
        Dim timeout As Integer = LIN.Get_OnReceive_Timeout
        UpdateTextBox("OnReceive Timeout is: " & timeout.ToString & "ms" & vbCrLf, Color.Blue)
        TextBox_Timeout.Text = timeout.ToString
    End Sub

    ''' <summary>
    ''' Set Timeout button click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Timeouts are set int he units of ms if value is set too low the onreceive event is fired too quickly after the header to be able
    ''' to report the status of the communications.
    ''' </remarks>
    Private Sub Button_Set_Timeout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Set_Timeout.Click
        ' The parse limits the timeout to 0 to 65535 ms. Other text is refused before anything is
        ' sent.
        Dim timeout As UShort
        If Not UShort.TryParse(TextBox_Timeout.Text, timeout) Then
            UpdateTextBox("Timeout must be between 0 and 65535 ms - Timeout not updated." & vbCrLf, Color.Red)
            Exit Sub
        End If

        If LIN.Set_OnReceive_Timeout(timeout) Then
            UpdateTextBox("OnReceive Timeout updated" & vbCrLf, Color.Blue)
        Else
            UpdateTextBox("Error setting OnReceiveTimeout" & vbCrLf, Color.Red)
            Device.Reset_Control_Block()
        End If

    End Sub

    ''' <summary>
    ''' Timeout mode determines if the onreceive timeout is dependent on the baud rate or if it is independent.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_Timeout_Mode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Timeout_Mode.Click
        If LIN.OnReceive_Timeout_Is_Baud_Dependent Then
            UpdateTextBox("OnReceive Timeout is dependent on Baud Rate" & vbCrLf, Color.Blue)
        Else
            UpdateTextBox("OnReceive Timeout is Baud Rate independent" & vbCrLf, Color.Blue)
        End If
    End Sub

    ''' <summary>
    ''' Send Button click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_Send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Send.Click
        ' Master ID must parse as 0 to 255. Other text is refused before transmitting.
        Dim MasterID As Byte
        If Not Byte.TryParse(TextBox_Master_ID.Text, MasterID) Then
            UpdateTextBox("Master ID must be between 0 and 255 - Transmit command not sent." & vbCrLf, Color.Red)
            Exit Sub
        End If
        ' Declares ten bytes, indices 0 to 9.
        Dim DataByte(9) As Byte
        ' With a length of zero the buffer contents are not used as payload.
        Dim DataLength As Byte = 0
        Dim ErrorString As String = ""

        Array.Clear(DataByte, 0, DataByte.Length)

        'Process transmit command
        If LIN.Transmit(MasterID, DataByte, DataLength, ErrorString) Then
            UpdateTextBox("Transmit command sent properly" & vbCrLf, Color.Blue)
        Else
            ' ErrorString is passed ByRef-style and holds the failure text only when Transmit
            ' returns False.
            UpdateTextBox("Transmit command failed with error: " & ErrorString & vbCrLf, Color.Red)
        End If

    End Sub
End Class
