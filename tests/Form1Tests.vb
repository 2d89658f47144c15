Imports System.IO
Imports PICkitS
Imports Xunit

''' <summary>
''' One test a job of the LINExample window: each opens Form1, drives its controls and reads its display.
''' </summary>
Public Class Form1Tests

    ''' <summary>Opens and shows Form1, so that Form1_Load runs as at start, runs the test, then closes it.</summary>
    Private Shared Sub WithForm(ByVal Test As Action(Of Form1), Optional ByVal BusFrames As String = Nothing)
        ' Each test gets its own bus file, and the driver reads PICKITS_LIN_BUS again on every
        ' mode change and every Transmit. So the frames written here are the ones Listen reports
        ' and Transmit answers. With no BusFrames the file stays empty, which the driver reads as
        ' a bus with no other node.
        Dim BusFile As String = Path.GetTempFileName()
        File.WriteAllText(BusFile, BusFrames)
        Environment.SetEnvironmentVariable("PICKITS_LIN_BUS", BusFile)
        Dim Form As New Form1
        Form.Show()
        Try
            Test(Form)
        Finally
            ' Closing the form runs its own shutdown; Close_CleansUpDevice relies on that leaving
            ' the driver unconfigured once WithForm returns.
            Form.Close()
            File.Delete(BusFile)
        End Try
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal Form As Form1, ByVal Name As String) As T
        ' The search takes in all nested controls and keeps the first match. A wrong name leaves
        ' the array empty and throws, and a control of another type fails the cast.
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Sub Click(ByVal Form As Form1, ByVal Name As String)
        ' PerformClick runs the button's Click handlers at once on this thread, as a user click
        ' would.
        Find(Of Button)(Form, Name).PerformClick()
    End Sub

    Private Shared Sub Choose(ByVal Form As Form1, ByVal Name As String)
        ' Setting Checked raises CheckedChanged, so the form reacts as it would to a user's
        ' choice.
        Find(Of RadioButton)(Form, Name).Checked = True
    End Sub

    Private Shared Sub Type(ByVal Form As Form1, ByVal Name As String, ByVal Text As String)
        ' Tests type an empty string to reach the form's branch for text that is not a number.
        Find(Of TextBox)(Form, Name).Text = Text
    End Sub

    ''' <summary>Pumps the message queue until the display holds Text (events come from the driver's thread).</summary>
    Private Shared Sub WaitFor(ByVal Form As Form1, ByVal Text As String)
        Dim Display As RichTextBox = Find(Of RichTextBox)(Form, "RichTextBox_Display")
        ' Once five seconds pass the loop ends, and Assert.Contains then fails with the display
        ' text in its message.
        Dim Limit As Date = Date.Now.AddSeconds(5)
        Do Until Display.Text.Contains(Text) OrElse Date.Now > Limit
            ' Driver events arrive on a background thread, so the queue is pumped here to let the
            ' form's updates reach the display.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.Contains(Text, Display.Text)
    End Sub

    <Fact>
    Public Sub Start_ConfiguresDeviceForLin()
        WithForm(Sub(Form) WaitFor(Form, "PICkit Serial correctly configured for LIN"))
    End Sub

    <Fact>
    Public Sub Mode_EachRadioButtonReportsItsMode()
        WithForm(Sub(Form)
                     Choose(Form, "radioButton_LIN_Listen")
                     ' Each new mode first stops reporting, so the Listen thread started here
                     ' raises nothing after Transmit is chosen. With the empty bus file it has no
                     ' frame to report anyway.
                     WaitFor(Form, "Mode set to Listen.")
                     Choose(Form, "radioButton_LIN_Transmit")
                     WaitFor(Form, "Mode set to Transmit.")
                     Choose(Form, "radioButton_Display_All")
                     WaitFor(Form, "Mode set to Display All.")
                 End Sub)
    End Sub

    <Fact>
    Public Sub GetBaud_ShowsRateAndFillsBaudBox()
        WithForm(Sub(Form)
                     Click(Form, "Button_Get_Baud")
                     ' Configure_PICkitSerial_For_LIN always starts the baud rate at 19200.
                     WaitFor(Form, "Baud Rate is: 19200")
                     Assert.Equal("19200", Find(Of TextBox)(Form, "TextBox_Baud").Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SetBaud_TakesRateInRangeAndRefusesOthers()
        WithForm(Sub(Form)
                     Type(Form, "TextBox_Baud", "9600")
                     Click(Form, "Button_Set_Baud")
                     WaitFor(Form, "Baud updated")
                     Type(Form, "TextBox_Baud", "500")
                     Click(Form, "Button_Set_Baud")
                     ' 500 is below 1000, so the form refuses it and the rate stays at 9600.
                     WaitFor(Form, "Baud must be bewteen 1000 and 20000 - Baud not updated.")
                     Type(Form, "TextBox_Baud", "")
                     Click(Form, "Button_Set_Baud")
                     Assert.EndsWith("Baud not updated.", Find(Of RichTextBox)(Form, "RichTextBox_Display").Text.TrimEnd())
                     Click(Form, "Button_Get_Baud")
                     WaitFor(Form, "Baud Rate is: 9600")
                 End Sub)
    End Sub

    <Fact>
    Public Sub Timeout_SetValueReadsBackAndIsBaudIndependent()
        WithForm(Sub(Form)
                     Click(Form, "Button_Timeout_Mode")
                     ' Configuring makes the timeout baud-dependent: at 19200 it is ceil(1.4 × 124
                     ' × 1000 / 19200) = ceil(9.04) = 10 ms.
                     WaitFor(Form, "OnReceive Timeout is dependent on Baud Rate")
                     Type(Form, "TextBox_Timeout", "50")
                     Click(Form, "Button_Set_Timeout")
                     WaitFor(Form, "OnReceive Timeout updated")
                     Click(Form, "Button_Get_Timeout")
                     WaitFor(Form, "OnReceive Timeout is: 50ms")
                     Type(Form, "TextBox_Timeout", "")
                     Click(Form, "Button_Set_Timeout")
                     WaitFor(Form, "Timeout must be between 0 and 65535 ms - Timeout not updated.")
                     Click(Form, "Button_Timeout_Mode")
                     WaitFor(Form, "OnReceive Timeout is Baud Rate independent")
                 End Sub)
    End Sub

    <Fact>
    Public Sub Transmit_AnsweredInTransmitModeAndRefusedInListenMode()
        WithForm(Sub(Form)
                     ' The bus file holds one frame, "5 1 2 255". ID 5 is answered with data 1 2
                     ' 255 and error code 0. ID 9 has no frame, so its answer has no data and
                     ' error code 1.
                     Choose(Form, "radioButton_LIN_Transmit")
                     Type(Form, "TextBox_Master_ID", "5")
                     Click(Form, "Button_Send")
                     WaitFor(Form, "Transmit command sent properly")
                     WaitFor(Form, "OnAnswer . . . ." & vbLf & "ID: 5" & vbLf & "Length: 3" & vbLf & "Data: 1 2 255 ")
                     Type(Form, "TextBox_Master_ID", "9")
                     Click(Form, "Button_Send")
                     WaitFor(Form, "ID: 9" & vbLf & "Length: 0" & vbLf & "Data: " & vbLf & "Baud: 19200" & vbLf & "Error Code: 1")
                     Type(Form, "TextBox_Master_ID", "")
                     Click(Form, "Button_Send")
                     WaitFor(Form, "Master ID must be between 0 and 255 - Transmit command not sent.")
                     Type(Form, "TextBox_Master_ID", "9")
                     ' SetMode clears the Transmit mode, so Transmit returns False with the mode
                     ' error text.
                     Choose(Form, "radioButton_LIN_Listen")
                     Click(Form, "Button_Send")
                     WaitFor(Form, "Transmit command failed with error: PICkit Serial is not in Transmit mode")
                 End Sub, "5 1 2 255")
    End Sub

    <Fact>
    Public Sub Listen_ShowsEachFrameOnTheBus()
        WithForm(Sub(Form)
                     Choose(Form, "radioButton_LIN_Listen")
                     ' Listen waits the timeout, here 10 ms, before each frame and reports the
                     ' frames in file order.
                     WaitFor(Form, "OnReceive . . . ." & vbLf & "ID: 5" & vbLf & "Length: 3" & vbLf & "Data: 1 2 255 " & vbLf & "Baud: 19200")
                     WaitFor(Form, "OnReceive . . . ." & vbLf & "ID: 7" & vbLf & "Length: 2" & vbLf & "Data: 10 20 " & vbLf & "Baud: 19200")
                 End Sub, "5 1 2 255" & vbLf & "7 10 20")
    End Sub

    <Fact>
    Public Sub Close_CleansUpDevice()
        WithForm(Sub(Form) WaitFor(Form, "configured for LIN"))
        ' The closed form has left LIN unconfigured, so the rate reads as 0 and not 19200.
        Assert.Equal(0US, LIN.Get_LIN_BAUD_Rate())
    End Sub

    <Fact>
    Public Sub FailedCall_ShowsRedErrorText()
        WithForm(Sub(Form)
                     ' Cleanup clears Configured, so Get_LIN_BAUD_Rate returns 0, and the test
                     ' expects the form to show that as an error.
                     Device.Cleanup()
                     Click(Form, "Button_Get_Baud")
                     WaitFor(Form, "Error getting Baud rate")
                     Dim Display As RichTextBox = Find(Of RichTextBox)(Form, "RichTextBox_Display")
                     Display.Select(Display.Text.IndexOf("Error getting Baud rate"), 5)
                     Assert.Equal(Color.Red.ToArgb(), Display.SelectionColor.ToArgb())
                 End Sub)
    End Sub

End Class
