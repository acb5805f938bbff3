''' <summary>
''' Builds machine-identity strings from WMI disk data, Win32 calls and System.Environment.
''' SerialNumber_Ver4 turns disk 0's PNP device ID into a nine-digit code. SerialNumber returns the
''' first physical disk's signature, or else the digits of drive C:'s volume serial number. The
''' other functions are independent wrappers, with no shared state and no required call order.
''' </summary>
Module WIN_info
    Private Declare Function GetVolumeInformation Lib "Kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
    Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

    Public Function SerialNumber_Ver4()

        Try
            ' Only disk index 0 is wanted, and only when it is not on USB; if nothing matches, the
            ' string keeps just its fixed header text.
            Dim query As String = "SELECT * FROM Win32_DiskDrive WHERE InterfaceType <> 'USB' AND Index ='0'"
            Dim scope As String = "root\CIMV2"

            Dim searcher As New System.Management.ManagementObjectSearcher(scope, query)
            Dim strDiskSerial As String = "Win32_DiskDrive instance" + vbCrLf + vbCrLf

            For Each disk As System.Management.ManagementObject In searcher.Get()
                strDiskSerial = strDiskSerial & disk("PNPDeviceID")
                Exit For
            Next

            Dim strDiscoFIsico As String = strDiskSerial.Split("\"c).Last
            Dim strTemp As String
            Dim dblCounterAsc As Double = 0
            Dim strADRR As String = Nothing
            For intI As Integer = 0 To Len(strDiscoFIsico)
                strTemp = strDiskSerial.Substring(intI, 1)
                dblCounterAsc += Asc(strTemp)
            Next
            ' Squaring spreads the character-code sum into a longer number, e.g. a sum of 12345
            ' gives 152399025, already nine digits.
            strADRR = (dblCounterAsc * dblCounterAsc).ToString

            '--> Verifico quanti caratteri ho, se sono meno di 9 ne aggiungo, sei superiori ne taglio singifaca lunghizza molto elevata
            '--> e potrebbe saforare il buffer quando se la gestava
            If Len(strADRR) > 9 Then
                '--> Prendo gli ultimi 9
                strADRR = strADRR.Substring(Len(strADRR.ToString) - 9, 9)
            ElseIf Len(strADRR) < 9 Then
                '--> Riempmio della quantita mancante
                For devIntI As Integer = 1 To 9 - Len(strADRR)
                    ' Zeros are added on the left, e.g. a sum of 1000 gives 1000000 and becomes
                    ' 001000000; a sum of 123456 gives 15241383936, cut to its last nine digits
                    ' 241383936.
                    strADRR = "0" & strADRR
                Next
            End If

            Return strADRR

        Catch err As System.Management.ManagementException
            ' Only WMI failures are caught; End then terminates the application, so no value is
            ' returned.
            MessageBox.Show("FATAL ERRROR: An error occurred while querying for Disk serial number - WMI data: " & err.Message)
            End
        End Try

    End Function

    Public Function SerialNumber(ByVal strDrive As String) As String

        Dim Query As New System.Management.SelectQuery("Win32_DiskDrive")
        Dim Search As New System.Management.ManagementObjectSearcher(Query)
        Dim SN As String = Nothing

        For Each info As System.Management.ManagementObject In Search.Get()
            ' Trim turns a missing Signature into an empty string, which VB treats as equal to
            ' Nothing, so both cases take the volume-serial branch.
            SN = Trim(info("Signature"))
            Exit For
        Next

        '--> Verifico che la dirve di sistema non sia un Dongle Sandisk
        If SN = Nothing Then

            '--> Metco una dirve di sistema si supponga che la C+ sia quella di sistema Disco primario.
            strDrive = "C:"
            Dim disk As System.Management.ManagementObject = New System.Management.ManagementObject("Win32_LogicalDisk.DeviceID=""" + strDrive + """")

            disk.Get()
            Dim serno As String = ""

            ' VolumeSerialNumber is hexadecimal, so letters are dropped, e.g. 1A2B3C4D yields
            ' 1234.
            For Each C As Char In disk("VolumeSerialNumber").ToString.Trim

                If Char.IsNumber(C) = True Then
                    serno = serno & C
                End If

            Next

            Return serno
        Else
            Return SN.ToString.Trim
        End If


    End Function
    Public Function GetCurrentDrive() As String
        ' Takes the first three characters of the working directory, e.g. C:\ for C:\Work.
        Return Left(My.Computer.FileSystem.CurrentDirectory, 3)
    End Function
    Public Function GetUserName() As String

        Dim sBuffer As New String(CChar(" "), 50)
        Dim lSize As Integer = 50

        ' With two arguments this binds to the advapi32 declaration, which writes the name and a
        ' null character into the buffer.
        GetUserName(sBuffer, lSize)
        ' If no null character was written, IndexOf gives -1 and Substring throws.
        Return sBuffer.Substring(0, sBuffer.IndexOf(ChrW(0))).ToString
    End Function
    Public Function GetOSVersion() As String
        Return System.Environment.OSVersion.ToString
    End Function
    Public Function GetMachineName() As String
        Return System.Environment.MachineName.ToString
    End Function
    Public Function GetCLRVersion() As String
        Return System.Environment.Version.ToString
    End Function
End Module
