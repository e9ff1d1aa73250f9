' Stand-in for Windows' System.Management (WMI), which these machines lack: it answers only the
' query the program makes, "Select * from Win32_Processor", from this machine's /proc/cpuinfo.
Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly sQuery As String

        Public Sub New(ByVal queryString As String)
            sQuery = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            ' Any other query throws NotSupportedException here, whereas the real searcher would
            ' send it to WMI.
            If Not sQuery.Trim.EndsWith("Win32_Processor", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Only Win32_Processor can be queried: " & sQuery)
            End If
            Dim info As Dictionary(Of String, String) = ReadCpuInfo()
            ' x86 names its processor by family, model and stepping; Arm by implementer, variant,
            ' part and revision.
            Dim ids As New List(Of String)
            Dim caption As New List(Of String)
            For Each sKey As String In {"cpu family", "model", "stepping", "CPU implementer", "CPU variant", "CPU part", "CPU revision"}
                If info.ContainsKey(sKey) Then
                    ids.Add(info(sKey))
                    caption.Add(sKey & " " & info(sKey))
                End If
            Next
            Dim mo As New ManagementObject
            mo("SystemName") = Environment.MachineName
            mo("Name") = FirstOf(info, "model name", "Processor", String.Join(" ", caption))
            mo("DeviceID") = "CPU0"
            ' Real WMI fills ProcessorID from the CPUID instruction; here it is the cpuinfo
            ' numbers joined by hyphens.
            mo("ProcessorID") = String.Join("-", ids)
            mo("MaxClockSpeed") = MaxClockSpeed()
            mo("Manufacturer") = FirstOf(info, "vendor_id", "CPU implementer", "")
            mo("Caption") = String.Join(" ", caption)
            Dim moc As New ManagementObjectCollection
            moc.Add(mo)
            Return moc
        End Function

        ' The first processor's "key : value" lines.
        Private Shared Function ReadCpuInfo() As Dictionary(Of String, String)
            Dim info As New Dictionary(Of String, String)
            For Each sLine As String In IO.File.ReadAllLines("/proc/cpuinfo")
                If sLine.Trim = "" And info.Count > 0 Then Exit For
                Dim i As Integer = sLine.IndexOf(":")
                If i > 0 AndAlso Not info.ContainsKey(sLine.Substring(0, i).Trim) Then
                    info.Add(sLine.Substring(0, i).Trim, sLine.Substring(i + 1).Trim)
                End If
            Next
            Return info
        End Function

        Private Shared Function FirstOf(ByVal info As Dictionary(Of String, String), ByVal sKey1 As String, ByVal sKey2 As String, ByVal sDefault As String) As String
            If info.ContainsKey(sKey1) Then Return info(sKey1)
            If info.ContainsKey(sKey2) Then Return info(sKey2)
            Return sDefault
        End Function

        ' In MHz, from the cpufreq maximum, which stays the same from run to run; 0 without cpufreq.
        Private Shared Function MaxClockSpeed() As UInteger
            Const sMaxFreq As String = "/sys/devices/system/cpu/cpu0/cpufreq/cpuinfo_max_freq"
            If Not IO.File.Exists(sMaxFreq) Then Return 0
            Return CUInt(CULng(IO.File.ReadAllText(sMaxFreq).Trim) \ 1000)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    ''' <summary>
    ''' Reading a property that was never set throws KeyNotFoundException from this dictionary,
    ''' where a real ManagementObject throws ManagementException.
    ''' </summary>
    Public Class ManagementObject
        Inherits Dictionary(Of String, Object)
    End Class

End Namespace
