' Tracks whether a particular USB serial device is attached by watching WMI for USB controller
' device arrivals and removals. Each event reruns FindCPTDevice, which searches Plug and Play
' entities for a matching device and reads its COM port number from the caption. The result is
' saved into config.USB_COMport and the INI file. CPTConnected holds the current state, while
' USBAddedEvent and USBRemovedEvent are set once per change for other code to notice, and nothing
' in this class clears them.
Option Strict Off

Imports System.Management

Public Class USB_CPT

    Public CPTConnected As Boolean = False
    Public USBAddedEvent As Boolean = False
    Public USBRemovedEvent As Boolean = False

    Private w_INSERT As ManagementEventWatcher = Nothing
    Private w_REMOVE As ManagementEventWatcher = Nothing

    Public Sub Start_INSERT_USBHandler()

        Dim scope As New ManagementScope("root\CIMV2")
        scope.Options.EnablePrivileges = True
        Dim query As WqlEventQuery

        Try

            query = New WqlEventQuery
            query.EventClassName = "__InstanceCreationEvent"
            ' WithinInterval makes WMI poll every two seconds, so an insertion can be noticed up
            ' to about two seconds late.
            query.WithinInterval = New TimeSpan(0, 0, 2)
            ' Every USB controller device creation fires the handler, not only the wanted device,
            ' and FindCPTDevice decides whether the event matters.
            query.Condition = "TargetInstance ISA 'Win32_USBControllerdevice'"
            w_INSERT = New ManagementEventWatcher(scope, query)
            AddHandler w_INSERT.EventArrived, AddressOf USBAdded
            w_INSERT.Start()

        Catch ex As Exception

            MsgBox(ex.Message)
            If Not w_INSERT Is Nothing Then
                w_INSERT.Stop()
            End If

        End Try

    End Sub

    Public Sub Stop_INSERT_USBHandler()

        ' On Error Resume Next lets this run even when the watcher was never started and is
        ' Nothing.
        On Error Resume Next

        w_INSERT.Stop()
        w_INSERT.Dispose()
        Err.Clear()

    End Sub

    Public Sub USBAdded(ByVal sender As Object, ByVal e As EventArrivedEventArgs)

        On Error Resume Next

        ' Runs on the watcher's background thread, not the UI thread.
        Dim newCOMport As Integer = FindCPTDevice()

        If newCOMport > 0 Then

            Common.config.USB_COMport = "COM" & newCOMport.ToString
            WriteINIfile()

            ' The flags change only on a transition, so another matching insertion while already
            ' connected updates the port but raises no new event.
            If Not CPTConnected Then
                CPTConnected = True
                USBAddedEvent = True
            End If
        End If

    End Sub

    Public Sub Start_REMOVE_USBHandler()

        Dim scope As New ManagementScope("root\CIMV2")
        scope.Options.EnablePrivileges = True
        Dim query As WqlEventQuery

        Try

            query = New WqlEventQuery
            query.EventClassName = "__InstanceDeletionEvent"
            query.WithinInterval = New TimeSpan(0, 0, 2)
            query.Condition = "TargetInstance ISA 'Win32_USBControllerdevice'"
            w_REMOVE = New ManagementEventWatcher(scope, query)
            AddHandler w_REMOVE.EventArrived, AddressOf USBRemoved
            w_REMOVE.Start()

        Catch ex As Exception

            MsgBox(ex.Message)
            If Not w_REMOVE Is Nothing Then
                w_REMOVE.Stop()
            End If

        End Try

    End Sub

    Public Sub Stop_REMOVE_USBHandler()

        On Error Resume Next

        w_REMOVE.Stop()
        w_REMOVE.Dispose()
        Err.Clear()

    End Sub

    Public Sub USBRemoved(ByVal sender As Object, ByVal e As EventArrivedEventArgs)

        On Error Resume Next

        ' Any USB removal triggers a fresh search. The port is cleared only when no matching
        ' device remains, so unplugging an unrelated device leaves the state alone.
        Dim newCOMport As Integer = FindCPTDevice()

        If newCOMport <= 0 Then

            Common.config.USB_COMport = NOTSELECTED
            WriteINIfile()

            If CPTConnected Then
                CPTConnected = False
                USBRemovedEvent = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the COM number of the first matching device, or 0 when none is found or the query
    ''' fails. A caption containing 308 or CP210 and ending in (COM5) gives 5, because Mid starts
    ''' four characters after the ( and stops just before the ).
    ''' </summary>
    Public Function FindCPTDevice() As Integer

        On Error Resume Next

        Dim customerDevice As String
        Dim columnPosition1 As Integer = 0
        Dim columnPosition2 As Integer = 0
        Dim port As Integer = 0

        Dim Moc As ManagementObjectCollection
        Dim Query As New ManagementObjectSearcher("Select Caption From Win32_PnPEntity Where Manufacturer = 'CIPHERLAB' OR Manufacturer = 'Silicon Laboratories'")
        Moc = Query.Get

        FindCPTDevice = 0

        For Each Mo As ManagementObject In Moc

            customerDevice = Mo("Caption").ToString()

            If (InStr(UCase(customerDevice), "308") <> 0 Or InStr(UCase(customerDevice), "CP210") <> 0) Then
                columnPosition1 = InStr(customerDevice, "(COM")
                columnPosition2 = InStr(columnPosition1 + 1, customerDevice, ")")
                If columnPosition1 > 0 And columnPosition2 > 0 And (columnPosition2 > columnPosition1) Then
                    port = Val(Mid(customerDevice.ToString, columnPosition1 + 4, columnPosition2 - (columnPosition1 + 4)))
                    FindCPTDevice = port
                    Exit Function
                End If
            End If
        Next

    End Function

End Class
