' Drives a radio over a serial port with five-byte command frames: four parameter bytes, then an
' opcode byte. The DataReceived handler stores incoming bytes in a ring of ten 345-byte slots, and
' each full slot is later decoded as one status frame holding a packed-decimal frequency and a
' mode bit field. ReadSettings must run before OpenPort so the port fields are filled from
' RigSettings. Keying or unkeying empties the ring and makes the next receive event discard its
' data.
Imports System.IO.Ports
Imports System.Threading

Public NotInheritable Class RadioController2
	''' <summary>
	''' Ring state: Start is the slot being filled, End the byte offset in it, Middle the next slot
	''' to read, and ReadThroughs the number of filled slots not yet read.
	''' </summary>
	Private elecraftReceiveBufferStart As Integer
	Private elecraftReceiveBufferEnd As Integer
	Private elecraftReceiveBufferMiddle As Integer
	Private elecraftReceiveBufferReadThroughs As Integer

	Dim elecraft As New System.IO.Ports.SerialPort
	Dim rigConfig As New RigSettings
	Dim strCommPort As String = ""
	Dim strBaudRate As String = ""
	Dim strDataBits As String = ""
	Dim strStopBits As String = ""
	Dim strParity As String = ""
	Dim blnDTREnable As Boolean = True
	Dim blnRTSEnable As Boolean = True
	''' <summary>
	''' This default is reported before any frame is decoded; GetBand parses it to 0 and finds no
	''' band.
	''' </summary>
	Dim strFrequency As String = "0000000000"
	Dim strMode As String = "None"
	''' <summary>
	''' Ten slots (0 to 9) of 345 bytes (0 to 344); each completed slot is treated as one status
	''' frame.
	''' </summary>
	Dim elecraftReceiveBuffers(9, 344) As Byte
	Public Sub New()
		RaiseOnEveryByte(elecraft)
		AddHandler elecraft.DataReceived, AddressOf elecraft_DataReceived

	End Sub
	''' <summary>
	''' Both are Shared, so all instances share the inhibit flag and the lock, although each has its
	''' own port and ring.
	''' </summary>
	Dim Shared incomingSerialData_Inhibit As Boolean = False
	Dim Shared elecraftReceiveBufferLock As New Object()
	''' <summary>
	''' Runs on the serial port's event thread under the shared lock. When not inhibited, bytes fill
	''' the current slot, and a full slot increments ReadThroughs and advances Start modulo 10.
	''' </summary>
	Private Sub elecraft_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
		Dim receivedBytes As Integer
		Dim tByte As Byte
		Dim receivedData() As Byte
		Dim serialDataLoopCounter As Integer
		Dim blnLockObtained As Boolean = False

		Try
			Monitor.Enter(elecraftReceiveBufferLock, blnLockObtained)
			If incomingSerialData_Inhibit = False Then
				receivedBytes = elecraft.BytesToRead
				ReDim receivedData(receivedBytes - 1)

				elecraft.Read(receivedData, 0, receivedBytes)
				For serialDataLoopCounter = 0 To receivedBytes - 1
					tByte = receivedData(serialDataLoopCounter)
					' A byte is stored unless the writer has reached the reader's slot while
					' unread slots remain, meaning the ring is full; in that case it is dropped.
					If (elecraftReceiveBufferMiddle <> elecraftReceiveBufferStart) Or elecraftReceiveBufferReadThroughs <= 0 Then
						elecraftReceiveBuffers(elecraftReceiveBufferStart, elecraftReceiveBufferEnd) = tByte
						elecraftReceiveBufferEnd += 1
						If elecraftReceiveBufferEnd = 345 Then
							elecraftReceiveBufferEnd = 0
							elecraftReceiveBufferReadThroughs += 1
							If elecraftReceiveBufferStart < 9 Then
								elecraftReceiveBufferStart += 1
							Else
								elecraftReceiveBufferStart = 0
							End If
						End If
					End If
				Next
			Else
				' After keying or unkeying, the first receive event discards everything pending
				' and resets the ring instead of storing it, then lets later events store again.
				InitiallizeElecraftBuffers()
				elecraft.DiscardInBuffer()
				incomingSerialData_Inhibit = False
			End If
		Finally
			If blnLockObtained Then Monitor.Exit(elecraftReceiveBufferLock)
		End Try
	End Sub
	''' <summary>
	''' Drains pending frames, then resets frequency and mode to their defaults and reloads
	''' RigSettings. Returns False when the configured port is "None", leaving the earlier port
	''' fields unchanged.
	''' </summary>
	Public Function ReadSettings() As Boolean
		UpdateFromBuffers()
		strFrequency = "0000000000"
		strMode = "None"
		rigConfig.ReloadSettings()

		If rigConfig.GetComPort <> "None" Then
			strCommPort = rigConfig.GetComPort
			strBaudRate = rigConfig.GetBaudRate
			strDataBits = rigConfig.GetDataBits
			strStopBits = rigConfig.GetStopBits
			' Stop bits "1" and "2" become the enum names "One" and "Two" that OpenPort matches;
			' other configured text is kept as is.
			Select Case rigConfig.GetStopBits
				Case "1"
					strStopBits = StopBits.One.ToString
				Case "2"
					strStopBits = StopBits.Two.ToString
			End Select

			' An unlisted parity leaves the previous value, initially "", which OpenPort does not
			' match, so the port keeps its current parity.
			Select Case rigConfig.GetParity
				Case "None"
					strParity = Parity.None.ToString
				Case "Even"
					strParity = Parity.Even.ToString
				Case "Mark"
					strParity = Parity.Mark.ToString
				Case "Odd"
					strParity = Parity.Odd.ToString
				Case "Space"
					strParity = Parity.Space.ToString
				Case Else
			End Select

			blnDTREnable = rigConfig.GetDtrHigh
			blnRTSEnable = rigConfig.GetRtsHigh

			Return True

		End If

		Return False

	End Function
	''' <summary>
	''' Any exception, such as an unparsable baud rate or a port that cannot be opened, returns
	''' False. Unmatched stop-bit or parity text leaves the port's existing setting.
	''' </summary>
	Public Function OpenPort() As Boolean
		Try

			'Make sure correct Com Port is closed
			If elecraft.IsOpen = True Then
				elecraft.Close()
			End If

			'Set all the values for the Com Port
			elecraft.PortName = strCommPort
			elecraft.BaudRate = Integer.Parse(strBaudRate)
			elecraft.DataBits = Integer.Parse(strDataBits)

			If strStopBits.ToLower = "none" Then
				elecraft.StopBits = StopBits.None
			ElseIf strStopBits.ToLower = "one" Then
				elecraft.StopBits = StopBits.One
			ElseIf strStopBits.ToLower = "onepointfive" Then
				elecraft.StopBits = StopBits.OnePointFive
			ElseIf strStopBits.ToLower = "two" Then
				elecraft.StopBits = StopBits.Two
			End If
			If strParity.ToLower = "none" Then
				elecraft.Parity = Parity.None
			ElseIf strParity.ToLower = "even" Then
				elecraft.Parity = Parity.Even
			ElseIf strParity.ToLower = "odd" Then
				elecraft.Parity = Parity.Odd
			ElseIf strParity.ToLower = "mark" Then
				elecraft.Parity = Parity.Mark
			ElseIf strParity.ToLower = "space" Then
				elecraft.Parity = Parity.Space
			End If

			elecraft.DtrEnable = blnDTREnable
			elecraft.RtsEnable = blnRTSEnable

			'Open Com Port
			elecraft.Open()
			' Only the first five bytes are sent: four zero parameter bytes and opcode 14.
			Dim bytesForTransmit(206) As Byte
			bytesForTransmit(0) = 0
			bytesForTransmit(1) = 0
			bytesForTransmit(2) = 0
			bytesForTransmit(3) = 0
			bytesForTransmit(4) = 14
			elecraft.Write(bytesForTransmit, 0, 5)

			Return True

		Catch ex As Exception
			Return False
		End Try

	End Function
	Public Function ClosePort() As Boolean
		Try

			'Make sure correct Com Port is closed
			If elecraft.IsOpen = True Then
				elecraft.Close()
			End If

			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function
	''' <summary>
	''' Sends the opcode-16 request and drains the ring at once without waiting, so the result comes
	''' from frames already received. If none were decoded, the previous value is returned; it
	''' always returns True.
	''' </summary>
	Public Function GetFrequency(ByRef freq As String) As Boolean

		PrepareFrequency()
		UpdateFromBuffers()
		freq = strFrequency
		Return True

	End Function
	''' <summary>
	''' Sends the same opcode-16 request as GetFrequency and returns the mode decoded with the
	''' latest frame.
	''' </summary>
	Public Function GetMode(ByRef mod_ As String) As Boolean

		PrepareMode()
		UpdateFromBuffers()
		mod_ = strMode
		Return True

	End Function
	''' <summary>
	''' Reads the cached strFrequency in Hz without querying the radio; returns False when no band
	''' matches, including the default zero string.
	''' </summary>
	Public Function GetBand(ByRef Band As String) As Boolean
		Dim dblFrequency As Integer = 0
		Band = "None"

		If (strFrequency <> "") And (strFrequency.Length < 11) Then
			Try
				dblFrequency = Integer.Parse(strFrequency)
			Catch
				dblFrequency = 0
			End Try
			If dblFrequency >= 1799999 And dblFrequency <= 2000000 Then
				Band = "160m"
			ElseIf dblFrequency >= 3500000 And dblFrequency <= 4000000 Then
				Band = "80m"
			ElseIf dblFrequency >= 7000000 And dblFrequency <= 7300000 Then
				Band = "40m"
			ElseIf dblFrequency >= 10100000 And dblFrequency <= 10150000 Then
				Band = "30m"
			ElseIf dblFrequency >= 14000000 And dblFrequency <= 14350000 Then
				Band = "20m"
			ElseIf dblFrequency >= 18068000 And dblFrequency <= 18168000 Then
				Band = "17m"
			ElseIf dblFrequency >= 21000000 And dblFrequency <= 21450000 Then
				Band = "15m"
			ElseIf dblFrequency >= 24890000 And dblFrequency <= 24990000 Then
				Band = "12m"
			ElseIf dblFrequency >= 28000000 And dblFrequency <= 29700000 Then
				Band = "10m"
			ElseIf dblFrequency >= 50000000 And dblFrequency <= 54000000 Then
				Band = "6m"
			ElseIf dblFrequency >= 144000000 And dblFrequency <= 148000000 Then
				Band = "2m"
			ElseIf dblFrequency >= 420000000 And dblFrequency <= 450000000 Then
				Band = "70cm"
			End If
		End If

		If Band = "None" Then
			Return False
		End If

		Return True
	End Function
	''' <summary>
	''' Each TryParseFrame consumes one slot, so the loop empties the ring and the last frame's
	''' values win. Returns True only if at least one frame was decoded.
	''' </summary>
	Private Function UpdateFromBuffers() As Boolean
		Dim tempFrequency As String = ""
		Dim tempMode As String = ""
		Dim returnBoolean As Boolean = False

		While elecraftReceiveBufferReadThroughs > 0
			If TryParseFrame(tempFrequency, tempMode) Then
				strFrequency = tempFrequency
				strMode = tempMode
				returnBoolean = True
			End If
		End While

		Return returnBoolean
	End Function
	Private Sub PrepareFrequency()
		Dim bytesForTransmit(206) As Byte

		bytesForTransmit(0) = 0
		bytesForTransmit(1) = 0
		bytesForTransmit(2) = 0
		bytesForTransmit(3) = 0
		bytesForTransmit(4) = 16
		elecraft.Write(bytesForTransmit, 0, 5)

	End Sub
	Private Sub PrepareMode()
		Dim bytesForTransmit(206) As Byte
		bytesForTransmit(0) = 0
		bytesForTransmit(1) = 0
		bytesForTransmit(2) = 0
		bytesForTransmit(3) = 0
		bytesForTransmit(4) = 16
		elecraft.Write(bytesForTransmit, 0, 5)

	End Sub
	''' <summary>
	''' Packs the Hz value as eight BCD digits from hundred-millions down to tens, two per byte,
	''' with byte 3 most significant; the units digit is dropped. For 14074000: byte3=0x01,
	''' byte2=0x40, byte1=0x74, byte0=0x00, then opcode 10.
	''' </summary>
	Public Sub SetFrequency(ByVal newFrequency As String)
		Dim bytesForTransmit(206) As Byte
		Dim cleanFrequency As Integer = Integer.Parse(newFrequency)
		Dim dataBuffer As Byte = 0

		dataBuffer = cleanFrequency \ 100000000
		bytesForTransmit(3) = dataBuffer * 16
		cleanFrequency = cleanFrequency - (dataBuffer * 100000000)

		dataBuffer = cleanFrequency \ 10000000
		bytesForTransmit(3) = bytesForTransmit(3) + dataBuffer
		cleanFrequency = cleanFrequency - (dataBuffer * 10000000)

		dataBuffer = cleanFrequency \ 1000000
		bytesForTransmit(2) = dataBuffer * 16
		cleanFrequency = cleanFrequency - (dataBuffer * 1000000)

		dataBuffer = cleanFrequency \ 100000
		bytesForTransmit(2) = bytesForTransmit(2) + dataBuffer
		cleanFrequency = cleanFrequency - (dataBuffer * 100000)

		dataBuffer = cleanFrequency \ 10000
		bytesForTransmit(1) = dataBuffer * 16
		cleanFrequency = cleanFrequency - (dataBuffer * 10000)

		dataBuffer = cleanFrequency \ 1000
		bytesForTransmit(1) = bytesForTransmit(1) + dataBuffer
		cleanFrequency = cleanFrequency - (dataBuffer * 1000)

		dataBuffer = cleanFrequency \ 100
		bytesForTransmit(0) = dataBuffer * 16
		cleanFrequency = cleanFrequency - (dataBuffer * 100)

		dataBuffer = cleanFrequency \ 10
		bytesForTransmit(0) = bytesForTransmit(0) + dataBuffer
		cleanFrequency = cleanFrequency - (dataBuffer * 10)
		bytesForTransmit(4) = 10
		elecraft.Write(bytesForTransmit, 0, 5)


	End Sub
	''' <summary>
	''' Mode codes 0 to 7 go in byte 3 with opcode 12; an unlisted name leaves byte 3 at 0, the same
	''' as LSB.
	''' </summary>
	Public Sub SetMode(ByVal newMode As String)
		Dim bytesForTransmit(206) As Byte
		bytesForTransmit(0) = 0
		bytesForTransmit(1) = 0
		bytesForTransmit(2) = 0
		Select Case newMode
			Case "LSB"
				bytesForTransmit(3) = 0
			Case "USB"
				bytesForTransmit(3) = 1
			Case "CWW"
				bytesForTransmit(3) = 2
			Case "CWN"
				bytesForTransmit(3) = 3
			Case "AMW"
				bytesForTransmit(3) = 4
			Case "AMN"
				bytesForTransmit(3) = 5
			Case "FMW"
				bytesForTransmit(3) = 6
			Case "FMN"
				bytesForTransmit(3) = 7
			Case Else
		End Select
		bytesForTransmit(4) = 12
		elecraft.Write(bytesForTransmit, 0, 5)
	End Sub
	Private Sub InitiallizeElecraftBuffers()
		elecraftReceiveBufferStart = 0
		elecraftReceiveBufferEnd = 0
		elecraftReceiveBufferMiddle = 0
		elecraftReceiveBufferReadThroughs = 0
	End Sub
	''' <summary>
	''' Holding the lock keeps a receive event from storing bytes while PTT changes. PTT is raised
	''' by the opcode-15 CAT command, RTS or DTR as configured; the ring is then emptied and the
	''' next receive event set to discard.
	''' </summary>
	Public Function KeyTransmitter() As Boolean
		Dim blnLockObtained As Boolean = False

		Try
			Monitor.Enter(elecraftReceiveBufferLock, blnLockObtained)
			If rigConfig.GetPttCat Then
				SendTransmitOn()
			End If
			If rigConfig.GetPttOnRts Then elecraft.RtsEnable = True
			If rigConfig.GetPttOnDtr Then elecraft.DtrEnable = True
			elecraft.DiscardInBuffer()
			InitiallizeElecraftBuffers()
			incomingSerialData_Inhibit = True
		Finally
			If blnLockObtained Then Monitor.Exit(elecraftReceiveBufferLock)
		End Try
		Return True
	End Function
	Public Function UnkeyTransmitter() As Boolean
		Dim blnLockObtained As Boolean = False

		Try
			Monitor.Enter(elecraftReceiveBufferLock, blnLockObtained)
			If rigConfig.GetPttCat Then
				SendTransmitOff()
			End If
			If rigConfig.GetPttOnRts Then elecraft.RtsEnable = False
			If rigConfig.GetPttOnDtr Then elecraft.DtrEnable = False
			elecraft.DiscardInBuffer()
			InitiallizeElecraftBuffers()
			incomingSerialData_Inhibit = True
		Finally
			If blnLockObtained Then Monitor.Exit(elecraftReceiveBufferLock)
		End Try
		Return True
	End Function
	''' <summary>
	''' Opcode 15 with byte 3 set to 1 turns transmit on; SendTransmitOff sends the same frame with
	''' 0.
	''' </summary>
	Private Sub SendTransmitOn()
		Dim bytesForTransmit(206) As Byte
		bytesForTransmit(0) = 0
		bytesForTransmit(1) = 0
		bytesForTransmit(2) = 0
		bytesForTransmit(3) = 1
		bytesForTransmit(4) = 15
		elecraft.Write(bytesForTransmit, 0, 5)
	End Sub
	Private Sub SendTransmitOff()
		Dim bytesForTransmit(206) As Byte
		bytesForTransmit(0) = 0
		bytesForTransmit(1) = 0
		bytesForTransmit(2) = 0
		bytesForTransmit(3) = 0
		bytesForTransmit(4) = 15
		elecraft.Write(bytesForTransmit, 0, 5)
	End Sub

	''' <summary>
	''' Copies the slot at Middle into bufferToFill, which needs at least 345 elements, then
	''' advances Middle modulo 10 and decrements ReadThroughs. Returns False when no slot is ready.
	''' </summary>
	Private Function FillBuffer(ByRef bufferToFill() As Byte) As Boolean
		SyncLock elecraftReceiveBufferLock
		If elecraftReceiveBufferReadThroughs <> 0 Then
			For counter As Integer = 0 To 344
				bufferToFill(counter) = elecraftReceiveBuffers(elecraftReceiveBufferMiddle, counter)
			Next
			elecraftReceiveBufferReadThroughs -= 1
			If elecraftReceiveBufferMiddle < 9 Then
				elecraftReceiveBufferMiddle += 1
			Else
				elecraftReceiveBufferMiddle = 0
			End If

			Return True
		End If
		End SyncLock

		Return False
	End Function
	''' <summary>
	''' Decodes the oldest completed slot and returns True whenever a slot was available, whatever
	''' its content.
	''' </summary>
	Public Function TryParseFrame(ByRef freq As String, ByRef mod_ As String) As Boolean
		Dim currentElecraftData() As Byte
		Dim computedFrequency As Long = 0
		ReDim currentElecraftData(344)
		If elecraftReceiveBufferReadThroughs > 0 Then
			FillBuffer(currentElecraftData)
			' Bytes 0x14, 0x07, 0x40 give 1·10⁷ + 4·10⁶ + 0 + 7·10⁴ + 4·10³ + 0 = 14074000. Only
			' six digits are read, so the result is a multiple of 100 below 100 MHz.
			computedFrequency = ((currentElecraftData(2) And &HF0) \ &H10) * 10000000
			computedFrequency += (currentElecraftData(2) And &HF) * 1000000
			computedFrequency += ((currentElecraftData(3) And &HF0) \ &H10) * 100000
			computedFrequency += (currentElecraftData(3) And &HF) * 10000
			computedFrequency += ((currentElecraftData(4) And &HF0) \ &H10) * 1000
			computedFrequency += (currentElecraftData(4) And &HF) * 100
			freq = computedFrequency.ToString
			mod_ = "None"
			' The low five bits of byte 24 select the mode; code 3 and any unlisted value leave
			' "None".
			Select Case currentElecraftData(24) And &H1F
				Case 8
					mod_ = "USB"
				Case 4
					mod_ = "CW"
				Case 2
					mod_ = "AM"
				Case 1
					mod_ = "FM"
				Case 3
				Case 16
					mod_ = "LSB"
				Case Else
			End Select

			Return True
		End If
		Return False
	End Function

End Class
