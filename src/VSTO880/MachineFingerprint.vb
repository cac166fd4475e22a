Imports System.Management

Namespace VSTO880

    ''' <summary>
    ''' Gathers hardware identifiers through WMI queries and turns them into a hashed key; the
    ''' stored machine id is kept apart and plays no part in that computation.
    ''' </summary>
    Friend NotInheritable Class MachineFingerprint
#Region "Public Method"

        Private _machineId As String

        Friend Function GetMachineId() As String
            Return _machineId
        End Function

        Friend Sub SetMachineId(ByVal value As String)
            _machineId = value
        End Sub

        ''' <summary>
        ''' Joins the text of sHash with the first drive identifier from _DeviceIds, takes its SHA-1
        ''' as hyphenated hex, and puts a fixed resource prefix in front. The same input on the same
        ''' hardware always gives the same key. A Nothing argument counts as an empty string under
        ''' the &amp; operator.
        ''' </summary>
        Friend Function ComputeKey(ByVal sHash As Object) As String
            Return ResourceStrings.GetResourceString(-1402916919) & Me.ComputeSHA1Hash(CStr(sHash & Me._DeviceIds()))
        End Function

#End Region

#Region "Private Method"

        Private Function _HddSerialNo() As String
            ' The first array element is the key that MountString puts at the end of the query.
            ' Each later element is a property name whose value GetWmiValues reads from every
            ' result.
            Return GetWmiValues(New String() {ResourceStrings.GetResourceString(-1402916870), ResourceStrings.GetResourceString(-1402916962), ResourceStrings.GetResourceString(-1402916971), ResourceStrings.GetResourceString(-1402916988)})
        End Function

        Private Function _DeviceIds() As String
            Dim drivesearcher As ManagementObjectSearcher = New ManagementObjectSearcher(ResourceStrings.GetResourceString(-1402916944), ResourceStrings.GetResourceString(-1402916959))
            Dim hdd As String = String.Empty

            ' Only the first result is used, and the loop exits at once. With no results, hdd
            ' stays empty.
            For Each drive As ManagementObject In drivesearcher.Get()
                hdd = drive(ResourceStrings.GetResourceString(-1402917007)).ToString()
                Exit For
            Next

            ' When the value matches this resource string, the per-disk serial list replaces it.
            If hdd = ResourceStrings.GetResourceString(-1402917020) Then
                hdd = GetPhysicalDiskSerials()
            End If
            Return hdd
        End Function

        Private Function _ProcessorIdMB() As String
            Return GetWmiValues(New String() {ResourceStrings.GetResourceString(-1402917061), ResourceStrings.GetResourceString(-1402916962), ResourceStrings.GetResourceString(-1402917083), ResourceStrings.GetResourceString(-1402917168)})
        End Function

        Private Function _MainBoardNo() As String
            Return GetWmiValues(New String() {ResourceStrings.GetResourceString(-1402917121), ResourceStrings.GetResourceString(-1402916962), ResourceStrings.GetResourceString(-1402917083), ResourceStrings.GetResourceString(-1402917143)})
        End Function

        Private Function _PartitionInfo() As String
            ' This array has one property name after the key, so each result adds a single value.
            Return GetWmiValues(New String() {ResourceStrings.GetResourceString(-1402917225), ResourceStrings.GetResourceString(-1402917247), ResourceStrings.GetResourceString(-1402917168)})
        End Function

        Private Function CpuProcessorID() As String
            Return GetWmiValues(New String() {ResourceStrings.GetResourceString(-1402917195), ResourceStrings.GetResourceString(-1402916962), ResourceStrings.GetResourceString(-1402917083), ResourceStrings.GetResourceString(-1402917168)})
        End Function

        ''' <summary>
        ''' Returns two properties of the first adapter whose flag property is true, joined by a
        ''' separator. With no matching adapter, or on any exception, it returns an empty string.
        ''' </summary>
        Private Function _AdapterInfo() As String
            Try
                Dim info As String = String.Empty
                Using adapterClass As ManagementClass = New ManagementClass(ResourceStrings.GetResourceString(-1402917214))
                    For Each adapter As ManagementObject In adapterClass.GetInstances()
                        If CBool(adapter(ResourceStrings.GetResourceString(-1402917254))) Then
                            info = adapter(ResourceStrings.GetResourceString(-1402917270)).ToString()
                            info = info & ResourceStrings.GetResourceString(-1402917352) & adapter(ResourceStrings.GetResourceString(-1402917360)).ToString()
                            Return info
                        End If
                        ' Only adapters that fail the flag test are disposed here; the matching
                        ' adapter is returned before this line runs.
                        adapter.Dispose()
                    Next
                End Using
                Return info
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' For each disk drive, this runs a second query built from one of the drive's integer
        ''' properties. It appends two properties of every related result, with a comma between
        ''' them. Pairs from successive results follow each other with no separator. Any exception
        ''' gives an empty string.
        ''' </summary>
        Public Function GetPhysicalDiskSerials() As String
            Dim builder As Text.StringBuilder = New Text.StringBuilder()
            Try
                Dim win32_LogicalDisk As ManagementObject
                Dim searcher32_DiskDrive As ManagementObjectSearcher = New ManagementObjectSearcher(ResourceStrings.GetResourceString(-1402917375))

                For Each win32_DiskDrive As ManagementObject In searcher32_DiskDrive.Get()
                    ' Convert.ToInt32 turns a Nothing value into 0, so the follow-up query then
                    ' ends in "0".
                    Dim driveLetter As Integer = Convert.ToInt32(win32_DiskDrive.Properties(ResourceStrings.GetResourceString(-1402917381)).Value)

                    Dim searcherWin32_LogicalDisk As ManagementObjectSearcher = New ManagementObjectSearcher(ResourceStrings.GetResourceString(-1402917397) & CStr(driveLetter))
                    Dim win32_LogicalDisks As ManagementObjectCollection = searcherWin32_LogicalDisk.Get()

                    For Each win32_LogicalDisk In win32_LogicalDisks
                        builder.Append(CStr(win32_LogicalDisk.Properties(ResourceStrings.GetResourceString(-1402917247)).Value))
                        builder.Append(","c)
                        builder.Append(CStr(win32_LogicalDisk.Properties(ResourceStrings.GetResourceString(-1402917168)).Value))
                    Next
                Next

                ' Mid returns the built text from its second character onward.
                Return Mid(builder.ToString(), 2)
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function
#End Region

#Region "Helper"

        ''' <summary>
        ''' The first element only names what the query ends with. Values come from elements 1
        ''' onward. For two results with properties A and B, the buffer reads ",a1,b1;,a2,b2;".
        ''' After Mid drops the first character, that becomes "a1,b1;,a2,b2;". Only the first record
        ''' loses its leading comma, and each record keeps its ";". No results gives "".
        ''' </summary>
        Private Function GetWmiValues(ByVal [paramArray] As String()) As String
            Dim sb As Text.StringBuilder = New Text.StringBuilder()
            Dim i As Integer
            Dim query As String = MountString([paramArray])

            Using searcher As ManagementObjectSearcher = New ManagementObjectSearcher(ResourceStrings.GetResourceString(-1402916944), query)
                Using results As ManagementObjectCollection = searcher.Get()
                    For Each item As ManagementObject In results
                        ' Each result object is disposed once its values have been read.
                        Using item
                            For i = 1 To [paramArray].Length - 1
                                sb.Append(","c)
                                sb.Append(item([paramArray](i)).ToString().Trim())
                            Next
                        End Using
                        sb.Append(";"c)
                    Next
                End Using
            End Using

            Return Mid(sb.ToString(), 2)
        End Function

        ''' <summary>
        ''' Builds the query text from a fixed prefix. Elements 1 through n-2 use one format, the
        ''' last element uses another, and element 0 is added at the end with a third format. For
        ''' {K, P1, P2}, the order is prefix, fmt1(P1), fmt2(P2), fmt3(K). A one-element array
        ''' yields the prefix followed by fmt3(K).
        ''' </summary>
        Private Function MountString(ByVal [paramArray] As String()) As String
            Dim sb As Text.StringBuilder = New Text.StringBuilder()
            Dim firstKey As String = String.Empty

            sb.Append(ResourceStrings.GetResourceString(-1402917465))

            For i = 0 To [paramArray].Length - 1

                If i = 0 Then
                    firstKey = [paramArray](i)
                    Continue For
                End If

                sb.Append(If(i < [paramArray].Length - 1, String.Format(ResourceStrings.GetResourceString(-1402917556), [paramArray](i)), String.Format(ResourceStrings.GetResourceString(-1402917543), [paramArray](i))))
            Next

            sb.Append(String.Format(ResourceStrings.GetResourceString(-1402917568), firstKey))

            Return sb.ToString()
        End Function

        Private Function ComputeSHA1Hash(ByVal value As String) As String
            Using hash As Security.Cryptography.SHA1CryptoServiceProvider = New Security.Cryptography.SHA1CryptoServiceProvider()
                ' Encoding.Default depends on the runtime and the system code page. Non-ASCII
                ' input can therefore hash differently on machines with different settings.
                Dim byteArray As Byte() = hash.ComputeHash(Text.Encoding.Default.GetBytes(value))
                Return ClearByteArray(byteArray)
            End Using
        End Function

        ''' <summary>
        ''' Writes each byte as two uppercase hex digits, high nibble first. A hyphen follows every
        ''' second byte except the last. For example, {&amp;H3C, &amp;HAF, &amp;H01} becomes
        ''' "3CAF-01". A 20-byte SHA-1 digest gives 40 digits and 9 hyphens, for 49 characters in
        ''' all.
        ''' </summary>
        Private Function ClearByteArray(ByVal byteArray As Byte()) As String
            Dim hex As Text.StringBuilder = New Text.StringBuilder()

            For i = 0 To Linq.Enumerable.Count(Of Byte)(byteArray) - 1
                Dim num As Byte = byteArray(i)
                Dim d As Integer = num And &HF
                Dim c As Integer = (num >> 4) And &HF

                If c > 9 Then
                    ' Nibble values 10 to 15 map to 'A' to 'F', since &H41 is 'A'.
                    hex.Append(ChrW(c - 10 + &H41).ToString(Globalization.CultureInfo.InvariantCulture))
                Else
                    hex.Append(c.ToString(Globalization.CultureInfo.InvariantCulture))
                End If

                If d > 9 Then
                    hex.Append(ChrW(d - 10 + &H41).ToString(Globalization.CultureInfo.InvariantCulture))
                Else
                    hex.Append(d.ToString(Globalization.CultureInfo.InvariantCulture))
                End If

                ' The first check keeps a hyphen from trailing the final byte when the byte count
                ' is even.
                If i + 1 <> Linq.Enumerable.Count(Of Byte)(byteArray) AndAlso (i + 1) Mod 2 = 0 Then
                    hex.Append("-"c)
                End If
            Next

            Return hex.ToString()
        End Function

#End Region
    End Class
End Namespace
