' Declares entry points into PSKReporter.dll and wraps each one in an instance method that turns
' the native integer result into a Boolean, where zero means success. Strings go to the native
' side as StringBuilder buffers, marshalled as Unicode with the cdecl calling convention.
' GetReporterStatistics fills a structure with sequential, one-byte-packed layout, which must
' match the native layout field for field.
Imports System.Runtime.InteropServices

Public NotInheritable Class PskReporterNative

    'Initialize
    <DllImport("PSKReporter.dll", EntryPoint:="ReporterInitialize", CharSet:=CharSet.Unicode, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function ReporterInitialize(ByVal gridSquare As Text.StringBuilder, ByVal radioInfo As Text.StringBuilder) As Integer

    End Function

    'Tickle
    <DllImport("PSKReporter.dll", EntryPoint:="ReporterTickle", CharSet:=CharSet.Unicode, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function ReporterTickle() As Integer

    End Function

    'GetInfo
    <DllImport("PSKReporter.dll", EntryPoint:="ReporterGetInformation", CharSet:=CharSet.Unicode, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function ReporterGetInformation(ByVal buffer As Text.StringBuilder, ByVal size As Integer) As Integer

    End Function

    'SeenCallsign
    <DllImport("PSKReporter.dll", EntryPoint:="ReporterSeenCallsign", CharSet:=CharSet.Unicode, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function ReporterSeenCallsign(ByVal callsign As Text.StringBuilder, ByVal frequency As Text.StringBuilder, ByVal snr As Integer) As Integer

    End Function

    'Uninitialize
    <DllImport("PSKReporter.dll", EntryPoint:="ReporterUninitialize", CharSet:=CharSet.Unicode, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function ReporterUninitialize() As Integer

    End Function

    'GetStatistics
    <DllImport("PSKReporter.dll", EntryPoint:="ReporterGetStatistics", CharSet:=CharSet.Unicode, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function ReporterGetStatistics(ByRef buffer As ReporterStatistics, ByVal size As Integer) As Integer

    End Function

    'Wrapper Methods
    Public Function InitializeReporter(ByVal gridSquare As String, ByVal radioInfo As String) As Boolean
        ' The strings are copied into StringBuilders because the native declarations take
        ' StringBuilder, and with CharSet.Unicode they are passed as wide-character text.
        Dim myGridSquare As New Text.StringBuilder(gridSquare)
        Dim myRadioInfo As New Text.StringBuilder(radioInfo)
        Dim result As Integer = ReporterInitialize(myGridSquare, myRadioInfo)

        ' Only zero counts as success, so any other value becomes False and the specific native
        ' code is not kept.
        If result = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function TickleReporter() As Boolean
        Dim result As Integer = ReporterTickle()

        If result = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetReporterInformation(ByRef message As String, ByVal size As Integer) As Boolean
        ' The builder is created with the caller's size and its Capacity is passed as the buffer
        ' length, so the native side is told how many characters it may write; for example, size
        ' 256 gives a 256-character buffer.
        Dim myMessage As New Text.StringBuilder(size)
        Dim result As Integer = ReporterGetInformation(myMessage, myMessage.Capacity)
        ' message is set from the buffer even when the call fails, so callers should check the
        ' returned Boolean before using it.
        message = myMessage.ToString()

        If result = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function AddSeenCallsign(ByVal callsign As String, ByVal frequency As String, ByVal snr As Integer) As Boolean
        Dim myCallsign As New Text.StringBuilder(callsign)
        Dim myFrequency As New Text.StringBuilder(frequency)
        Dim result As Integer = ReporterSeenCallsign(myCallsign, myFrequency, snr)

        If result = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function UninitializeReporter() As Boolean
        Dim result As Integer = ReporterUninitialize()

        If result = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetReporterStatistics(ByRef statistics As ReporterStatistics, ByVal size As Integer) As Boolean
        ' statistics is passed ByRef so the native call fills the caller's structure in place,
        ' while size is forwarded unchanged and is not checked here against the structure's
        ' marshalled size.
        Dim result As Integer = ReporterGetStatistics(statistics, size)

        If result = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Pack 1 removes the padding between fields, so each field starts right after the one before
    ''' it, and reordering or retyping any field shifts every later offset.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Unicode)> _
    Public Structure ReporterStatistics
        ''' <summary>
        ''' ByValTStr stores a fixed-length character array inline, so with Unicode this field takes
        ''' 256 × 2 = 512 bytes of the layout.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=256)> Public _serverAddress As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public _applicationId As String
        ''' <summary>
        ''' A Boolean field in a structure marshals by default as a four-byte Win32 BOOL, so it
        ''' takes four bytes here, not one.
        ''' </summary>
        Public _connected As Boolean
        Public _recordsQueued As UInteger
        Public _recordsSent As UInteger
        Public _recordsFailed As UInteger
        Public _bytesSent As UInteger
        Public _reportsPending As UInteger
        ''' <summary>
        ''' This field is 24 Unicode characters inline, which is 48 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=24)> Public _lastError As String
        Public _uptimeSeconds As UInteger
        Public _lookupsServed As UInteger
        Public _cacheHits As UInteger
        Public _cacheMisses As UInteger
    End Structure
End Class
