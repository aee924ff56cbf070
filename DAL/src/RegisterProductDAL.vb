Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
''' <summary>
''' The program's licence check. A licence is the set of hardware IDs stored encrypted in
''' tblRCMSConfiguration (ZENBEVEL_ID: this machine's MAC address, ZENBEVEL_ID1: the main server's
''' MAC address, ZENBEVEL_ID2: the motherboard ID); the program is licensed on a machine whose
''' current IDs match a stored one. With no IDs stored there is no licence and the check fails,
''' so the program runs as the trial.
''' </summary>
Public Class RegisterProductDAL

    ''' <summary>
    ''' True when a stored, non-empty licence ID equals this machine's current one.
    ''' </summary>
    Public Function ValidateZenbevelLicense(ByVal strServerName As String) As Boolean
        Dim tblLicense As New DataTable
        Dim strSQL As String = "SELECT config_name, config_value FROM tblRCMSConfiguration WHERE config_name IN (@ID, @ID1, @ID2) ORDER BY config_name"
        Using da As New SqlDataAdapter(strSQL, SQLHelper.CON_STR)
            da.SelectCommand.Parameters.AddWithValue("@ID", "ZENBEVEL_ID")
            da.SelectCommand.Parameters.AddWithValue("@ID1", "ZENBEVEL_ID1")
            da.SelectCommand.Parameters.AddWithValue("@ID2", "ZENBEVEL_ID2")
            da.Fill(tblLicense)
        End Using

        Dim strStoredMACAddress As String = "", strStoredMainServerMACAddress As String = "", strStoredMotherboardID As String = ""
        For Each dr As DataRow In tblLicense.Rows
            Dim strValue As String = dr("config_value").ToString
            If strValue.Trim = "" Then Continue For
            strValue = Utility.Utility.SymmetricEncryption.Decrypt(strValue, "f").Trim
            Select Case dr("config_name").ToString.ToUpper
                Case "ZENBEVEL_ID"
                    strStoredMACAddress = strValue
                Case "ZENBEVEL_ID1"
                    strStoredMainServerMACAddress = strValue
                Case "ZENBEVEL_ID2"
                    strStoredMotherboardID = strValue
            End Select
        Next
        If strStoredMACAddress = "" And strStoredMainServerMACAddress = "" And strStoredMotherboardID = "" Then
            ' No licence has been registered.
            Return False
        End If

        Dim arrMACAddress() As String = GetMACAddress(strServerName)
        Dim strCurrentMACAddress As String = "", strCurrentMainServerMACAddress As String = ""
        If arrMACAddress.Length > 0 Then strCurrentMACAddress = arrMACAddress(0)
        If arrMACAddress.Length > 1 Then strCurrentMainServerMACAddress = arrMACAddress(1)
        Dim strCurrentMotherboardID As String = GetMotherboardId().Trim
        If strCurrentMotherboardID = "" Then strCurrentMotherboardID = GetMotherboardIdFromBIOS().Trim

        If strStoredMACAddress <> "" AndAlso strCurrentMACAddress = strStoredMACAddress Then Return True
        If strStoredMainServerMACAddress <> "" AndAlso strCurrentMainServerMACAddress = strStoredMainServerMACAddress Then Return True
        If strStoredMotherboardID <> "" AndAlso strCurrentMotherboardID = strStoredMotherboardID Then Return True
        Return False
    End Function

    ''' <summary>
    ''' The MAC addresses (hyphen separated, such as 00-1A-2B-3C-4D-5E) of this machine's network
    ''' adapters that are up, leaving out loopback adapters; the first is this machine's.
    ''' </summary>
    Public Function GetMACAddress(ByVal strServerName As String) As String()
        Dim lstMAC As New List(Of String)
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
            If nic.OperationalStatus <> OperationalStatus.Up Then Continue For
            Dim bytAddress() As Byte = nic.GetPhysicalAddress().GetAddressBytes()
            If bytAddress.Length = 0 Then Continue For
            lstMAC.Add(FormatMAC(bytAddress, "-"))
        Next
        Return lstMAC.ToArray()
    End Function

    Private Shared Function FormatMAC(ByVal bytAddress() As Byte, ByVal strSeparator As String) As String
        Dim arrParts(bytAddress.Length - 1) As String
        For i As Integer = 0 To bytAddress.Length - 1
            arrParts(i) = bytAddress(i).ToString("X2")
        Next
        Return String.Join(strSeparator, arrParts)
    End Function

    ''' <summary>
    ''' The motherboard's serial number as the firmware reports it, or "" when it can't be read.
    ''' </summary>
    Public Function GetMotherboardId() As String
        Return ReadFirmwareValue("/sys/class/dmi/id/board_serial")
    End Function

    ''' <summary>
    ''' The machine's ID from the BIOS (its UUID), or "" when it can't be read.
    ''' </summary>
    Public Function GetMotherboardIdFromBIOS() As String
        Return ReadFirmwareValue("/sys/class/dmi/id/product_uuid")
    End Function

    Private Shared Function ReadFirmwareValue(ByVal strPath As String) As String
        Try
            If File.Exists(strPath) Then Return File.ReadAllText(strPath).Trim
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Looks up the MAC address of the machine at strIPAddress in this machine's address
    ''' resolution table and hands it back in strMAC with strSeparator between the bytes, or
    ''' "Error" when it is not known.
    ''' </summary>
    Public Function GetRemoteMACAddress(ByVal strIPAddress As String, ByRef strMAC As String, ByVal strSeparator As String) As Boolean
        strMAC = "Error"
        Try
            If strIPAddress Is Nothing OrElse Not File.Exists("/proc/net/arp") Then Return False
            For Each strLine As String In File.ReadAllLines("/proc/net/arp")
                Dim arrCols() As String = strLine.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If arrCols.Length >= 4 AndAlso arrCols(0) = strIPAddress.Trim AndAlso arrCols(3) <> "00:00:00:00:00:00" Then
                    strMAC = arrCols(3).ToUpper.Replace(":", strSeparator)
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The first IPv4 address of strHost as a number, or 0 when the name does not resolve.
    ''' </summary>
    Public Shared Function getHostByName(ByVal strHost As String) As Long
        Try
            For Each objAddress As IPAddress In Dns.GetHostAddresses(strHost)
                If objAddress.AddressFamily = Sockets.AddressFamily.InterNetwork Then
                    Return BitConverter.ToUInt32(objAddress.GetAddressBytes(), 0)
                End If
            Next
        Catch ex As Exception
        End Try
        Return 0
    End Function

End Class
