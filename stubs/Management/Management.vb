' Stand-in for System.Management (WMI). It answers the three WMI classes that the add-in asks for
' from this machine's own data: Win32_OperatingSystem (/etc/os-release, the kernel release),
' Win32_NetworkAdapter (/sys/class/net; an adapter with a device is physical) and Win32_Processor
' (/proc/cpuinfo, ProcessorId built as Windows builds it from the CPUID signature and feature bits).
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementObjectSearcher
        Implements IDisposable

        Private ReadOnly _query As String

        Public Sub New(ByVal queryString As String)
            _query = queryString
        End Sub

        ''' <summary>Runs "SELECT props|* FROM class [WHERE Prop=Value]".</summary>
        Public Function [Get]() As ManagementObjectCollection
            ' Only a small part of WQL is parsed here: a property list or *, one class name and at
            ' most one Prop=Value test, with or without quotes. WMI itself accepts far more, such
            ' as AND, OR and other operators.
            Dim m As Match = Regex.Match(_query, "^\s*SELECT\s+(.+?)\s+FROM\s+(\w+)(?:\s+WHERE\s+(\w+)\s*=\s*'?([^']*?)'?\s*)?$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ManagementException("Ungültige Abfrage: " & _query)
            Dim rows As List(Of Dictionary(Of String, Object))
            Select Case m.Groups(2).Value.ToLowerInvariant()
                Case "win32_operatingsystem" : rows = OperatingSystem()
                Case "win32_networkadapter" : rows = NetworkAdapters()
                Case "win32_processor" : rows = Processors()
                Case Else : Throw New ManagementException("Ungültige Klasse: " & m.Groups(2).Value)
            End Select
            If m.Groups(3).Success Then
                rows = rows.Where(Function(r) r.ContainsKey(m.Groups(3).Value) AndAlso
                                      String.Equals(Convert.ToString(r(m.Groups(3).Value)), m.Groups(4).Value, StringComparison.OrdinalIgnoreCase)).ToList()
            End If
            Dim names As String() = m.Groups(1).Value.Split(","c).Select(Function(s) s.Trim()).ToArray()
            Dim result As New List(Of ManagementObject)
            For Each r In rows
                Dim props As New List(Of PropertyData)
                For Each key In r.Keys
                    If names(0) = "*" OrElse names.Contains(key, StringComparer.OrdinalIgnoreCase) Then props.Add(New PropertyData(key, r(key)))
                Next
                result.Add(New ManagementObject(props))
            Next
            Return New ManagementObjectCollection(result)
        End Function

        Private Shared Function OperatingSystem() As List(Of Dictionary(Of String, Object))
            Dim caption As String = Environment.OSVersion.VersionString
            If File.Exists("/etc/os-release") Then
                For Each line In File.ReadAllLines("/etc/os-release")
                    If line.StartsWith("PRETTY_NAME=") Then caption = line.Substring(12).Trim(""""c)
                Next
            End If
            ' Version holds the Linux kernel release, and the directory fields are fixed paths,
            ' not the Windows values that WMI reports.
            Dim version As String = If(File.Exists("/proc/sys/kernel/osrelease"), File.ReadAllText("/proc/sys/kernel/osrelease").Trim(), Environment.OSVersion.Version.ToString())
            Return New List(Of Dictionary(Of String, Object)) From {
                New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                    {"Caption", caption}, {"ServicePackMajorVersion", CUShort(0)}, {"Version", version},
                    {"WindowsDirectory", "/"}, {"SystemDirectory", "/usr/lib"}, {"SystemDrive", "/"}}}
        End Function

        Private Shared Function NetworkAdapters() As List(Of Dictionary(Of String, Object))
            Dim result As New List(Of Dictionary(Of String, Object))
            If Not Directory.Exists("/sys/class/net") Then Return result
            For Each folder In Directory.GetDirectories("/sys/class/net").OrderBy(Function(d) d)
                Dim addressFile As String = Path.Combine(folder, "address")
                Dim mac As Object = Nothing
                If File.Exists(addressFile) Then mac = File.ReadAllText(addressFile).Trim().ToUpperInvariant()
                result.Add(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                    {"Name", Path.GetFileName(folder)}, {"MACAddress", mac},
                    {"PhysicalAdapter", Directory.Exists(Path.Combine(folder, "device"))}})
            Next
            Return result
        End Function

        ''' <summary>The CPUID leaf 1 EDX feature flags, bit 0 first, as /proc/cpuinfo names them.</summary>
        Private Shared ReadOnly EdxFlags As String() = {"fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", "",
            "sep", "mtrr", "pge", "mca", "cmov", "pat", "pse36", "pn", "clflush", "", "dts", "acpi", "mmx", "fxsr", "sse", "sse2",
            "ss", "ht", "tm", "ia64", "pbe"}

        Private Shared Function Processors() As List(Of Dictionary(Of String, Object))
            Dim result As New List(Of Dictionary(Of String, Object))
            If Not File.Exists("/proc/cpuinfo") Then Return result
            Dim seen As New HashSet(Of String)
            For Each block In File.ReadAllText("/proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim info As New Dictionary(Of String, String)
                For Each line In block.Split(CChar(vbLf))
                    Dim i As Integer = line.IndexOf(":"c)
                    If i > 0 Then info(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
                Next
                Dim socket As String = If(info.ContainsKey("physical id"), info("physical id"), "0")
                If Not info.ContainsKey("cpu family") OrElse Not seen.Add(socket) Then Continue For
                Dim family As Integer = CInt(info("cpu family")), model As Integer = CInt(info("model"))
                Dim stepping As Integer = If(info.ContainsKey("stepping"), CInt(info("stepping")), 0)
                ' The CPUID leaf 1 signature is rebuilt from /proc/cpuinfo rather than read from
                ' the processor. For example, family 6, model 158 and stepping 10 give 0x000906EA,
                ' and family 23 gives a base family field of 15 and an extended field of 8.
                Dim eax As Integer = stepping Or ((model And &HF) << 4) Or ((model >> 4) << 16)
                eax = eax Or (If(family >= 15, 15, family) << 8) Or (If(family >= 15, family - 15, 0) << 20)
                Dim flags As String() = If(info.ContainsKey("flags"), info("flags").Split(" "c), New String() {})
                Dim edx As Integer = 0
                For bit As Integer = 0 To 31
                    If EdxFlags(bit) <> "" AndAlso flags.Contains(EdxFlags(bit)) Then edx = edx Or (1 << bit)
                Next
                result.Add(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                    {"ProcessorId", edx.ToString("X8") & eax.ToString("X8")}, {"Name", If(info.ContainsKey("model name"), info("model name"), "")}})
            Next
            Return result
        End Function

        ''' <summary>
        ''' Releases nothing, unlike the WMI searcher, which frees its underlying COM objects.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable(Of ManagementObject), IDisposable

        Private ReadOnly _items As List(Of ManagementObject)

        Friend Sub New(ByVal items As List(Of ManagementObject))
            _items = items
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ManagementObject) Implements IEnumerable(Of ManagementObject).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObject
        Public ReadOnly Property Properties As PropertyDataCollection

        Friend Sub New(ByVal props As List(Of PropertyData))
            Properties = New PropertyDataCollection(props)
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                For Each p In Properties
                    If String.Equals(p.Name, propertyName, StringComparison.OrdinalIgnoreCase) Then Return p.Value
                Next
                Throw New ManagementException("Nicht gefunden: " & propertyName)
            End Get
        End Property
    End Class

    Public Class PropertyDataCollection
        Implements IEnumerable(Of PropertyData)

        Private ReadOnly _items As List(Of PropertyData)

        Friend Sub New(ByVal items As List(Of PropertyData))
            _items = items
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of PropertyData) Implements IEnumerable(Of PropertyData).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class PropertyData
        Friend Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            Me.Value = value
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object
    End Class

End Namespace
