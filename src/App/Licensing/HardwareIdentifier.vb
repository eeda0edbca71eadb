Imports System.Management

Namespace App.Licensing
Public Class HardwareIdentifier
    ''' <summary>
    ''' Get the processor ID from Hardware devices
    ''' </summary>
    Friend Function GetProcessorId() As String
        Try

            '//Init
            Dim strProcessorId As String = String.Empty

            '/ /Get the software ID from the Win32_Processor class
            Dim query As SelectQuery = New SelectQuery("Win32_processor")

            '//Search the device in the WMI namespace
            Dim search As ManagementObjectSearcher = New ManagementObjectSearcher(query)

            '//Loop through the collection and find the device ID
            For Each info As ManagementObject In search.Get()
                ' With several processors the last one's ID is returned; a processor reporting no
                ' ID throws here and the Catch returns its message.
                strProcessorId = info("processorId").ToString()
            Next

            '//Return the ID
            Return strProcessorId
        Catch ex As Exception
            Trace.TraceInformation("ClsHardware.GetProcessorId: Error querying hardware: " & ex.Message)

            ' Failures return this fixed text instead of throwing, so callers get a non-empty
            ' value either way.
            Dim retVal As String = "An error occured while querying hardware"

            Return retVal
        End Try

    End Function

    ''' <summary>
    ''' Get the MAC address from Hardware devices
    ''' </summary>
    Friend Function GetMACAddress() As String
        Try

            '//Init
            Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim moc As ManagementObjectCollection = mc.GetInstances()
            Dim macAddress As String = String.Empty

            '//Loop through the collection
            For Each mo As ManagementObject In moc

                ' Only the first IP-enabled adapter is kept; once an address is found, later
                ' adapters are passed over.
                If (macAddress.Equals(String.Empty)) Then

                    If CBool(mo("IPEnabled")) Then macAddress = mo("MacAddress").ToString()

                    mo.Dispose()
                End If

                ' Colons are stripped, e.g. "00:1A:2B:3C:4D:5E" becomes "001A2B3C4D5E". An empty
                ' string is returned if no adapter is IP-enabled.
                macAddress = macAddress.Replace(":", String.Empty)

            Next

            '//Return the address
            Return macAddress
        Catch ex As Exception
            Trace.TraceInformation("ClsHardware.GetMACAddress: Error querying hardware: " & ex.Message)

            Dim retVal As String = "Error gathering MAC address"

            Return retVal
        End Try

    End Function

    ''' <summary>
    ''' Get the volume serial from Hardware devices
    ''' </summary>
    Friend Function GetVolumeSerial(Optional ByVal strDriveLetter As String = "C") As String
        Dim disk As ManagementObject

        Try

            ' Pass the letter without a colon: "C" builds deviceid="C:".
            disk = New ManagementObject(String.Format("win32_logicaldisk.deviceid=""{0}:""", strDriveLetter))

            ' An unknown drive fails here and the Catch returns its message.
            disk.[Get]()

            '//Return the volume serial
            Return disk("VolumeSerialNumber").ToString()
        Catch ex As Exception
            Trace.TraceInformation("ClsHardware.GetVolumeSerial: Error querying hardware: " & ex.Message)

            Dim retVal As String = "A error occured while querying hardware devices for the volume serial"

            Return retVal
        End Try
    End Function

    ''' <summary>
    ''' Get the motherboard ID from Hardware devices
    ''' </summary>
    Friend Function GetMotherBoardID() As String
        Try

            '//Init
            Dim strMotherBoardId As String = String.Empty
            Dim query As SelectQuery = New SelectQuery("Win32_BaseBoard")
            Dim search As ManagementObjectSearcher = New ManagementObjectSearcher(query)

            '/ /Loop throug the collection to find the device id
            For Each info As ManagementObject In search.Get()
                ' With several base boards the last serial is returned.
                strMotherBoardId = info("serialnumber").ToString()
            Next

            '//Return the device ID
            Return strMotherBoardId
        Catch ex As Exception
            Trace.TraceInformation("ClsHardware.GetMotherboardID: Error querying hardware: " & ex.Message)

            Dim retVal As String = "An error occured while querying hardware devices for the motherboard ID"

            Return retVal
        End Try

    End Function

End Class
End Namespace
