''' <summary>
''' The line and Win32 values used by SerialPortController: the control lines a setting index
''' selects, the CreateFile arguments, and the DCB line-control modes.
''' </summary>
Partial Public NotInheritable Class SerialPortController

    ''' <summary>
    ''' The control line that carries FSK data or PTT, indexed by the FSK and PTT line settings
    ''' (FSK defaults to 0, the break state of TXD; PTT to 1, RTS).
    ''' </summary>
    Public Enum LineKind
        Break = 0
        Rts = 1
        Dtr = 2
    End Enum

    Public Enum CommAccessMode As UInteger
        GenericReadWrite = &HC0000000UI
    End Enum

    Public Enum CommShareMode As UInteger
        None = 0
    End Enum

    Public Enum CommCreationMode As UInteger
        OpenExisting = 3
    End Enum

    Public Enum CommFileFlags As UInteger
        Overlapped = &H40000000UI
    End Enum

    Public Enum DtrMode
        Disable = 0
        Enable = 1
        Handshake = 2
    End Enum

    Public Enum RtsMode
        Disable = 0
        Enable = 1
        Handshake = 2
        Toggle = 3
    End Enum

End Class
