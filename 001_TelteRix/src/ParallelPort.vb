' Drives an output line by setting or clearing bits in a parallel port's control register through
' native port read and write calls. The address is held as the control register, which is base
' plus 2, but is read and written as hex base text. OpenPort must succeed before SetOutputState
' touches hardware, and ClosePort only clears the flag.
#Region "Imports"
Imports System.Runtime.InteropServices

#End Region

''' <summary>
''' This class handles a hardware PTT port through the Parallel port
''' </summary>
Friend NotInheritable Class ParallelPort

#Region "Declarations"

    <DllImport("inpout32.dll")> _
    Private Shared Sub Out32(ByVal portAddress As Short, ByVal portValue As Short)
    End Sub

    <DllImport("inpout32.dll")> _
    Private Shared Function Inp32(ByVal portAddress As Short) As Short
    End Function

    Private outputState As Boolean
    Private portOpen As Boolean
    ''' <summary>
    ''' Zero means no port is configured; otherwise it holds base plus 2, so text "378" is stored as
    ''' &amp;H37A.
    ''' </summary>
    Private controlAddress As Short
    Private controlValue As Short

#End Region

#Region "Methods"

    Public Function GetAddressText() As String
        If controlAddress = 0 Then Return "None"

        ' Undoes the offset, so &H37A is shown as "378".
        Return (controlAddress - 2).ToString("X")
    End Function

    Public Sub SetAddressText(ByVal addressText As String)
        If addressText = "None" Then
            controlAddress = 0
        Else
            ' Hex text is parsed as the base address, and the control offset of 2 is added.
            controlAddress = CShort(Short.Parse(addressText, Globalization.NumberStyles.HexNumber) + 2)
        End If
    End Sub

    Public Function IsPortOpen() As Boolean
        Return portOpen

    End Function

    Public Function GetOutputState() As Boolean
        Return outputState
    End Function

    Public Sub SetOutputState(ByVal state As Boolean)
        If portOpen Then
            outputState = state
            If state Then
                ' Read-modify-write keeps the other control bits and sets only the bits with
                ' values 1 and 4.
                controlValue = Inp32(controlAddress)
                controlValue = controlValue Or 4
                controlValue = controlValue Or 1
                Out32(controlAddress, controlValue)
            Else
                controlValue = Inp32(controlAddress)
                controlValue = controlValue And Not 4
                controlValue = controlValue And Not 1
                Out32(controlAddress, controlValue)
            End If
        Else
            ' When the port is not open, only a warning is shown and outputState is left
            ' unchanged.
            MessageBox.Show("Unable to access parallel port address " & (controlAddress - 2).ToString("X") & " !", "Unable to open parallel port!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            portOpen = False
        End If
    End Sub

    Public Sub ClosePort()
        portOpen = False
    End Sub

    Public Sub OpenPort()
        Try
            ' With no address configured, nothing is written and portOpen keeps its previous
            ' value.
            If controlAddress <> 0 Then
                controlValue = Inp32(controlAddress)
                controlValue = controlValue And Not 4
                controlValue = controlValue And Not 1
                Out32(controlAddress, controlValue)
                portOpen = True
            End If
        Catch
            MessageBox.Show("Unable to access parallel port address " & (controlAddress - 2).ToString("X") & " !", "Unable to open parallel port!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            portOpen = False
        End Try
    End Sub

#End Region

End Class
