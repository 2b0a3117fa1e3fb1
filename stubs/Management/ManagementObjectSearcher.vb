' Stand-in for WMI (System.Management), which Mono does not implement.
' Only what Login_Load calls: a "SELECT * FROM Win32_DiskDrive" query whose objects carry a
' "signature". There is one disk here; its signature is read from this machine's id
' (/etc/machine-id, else the host name), so the machine code stays the same on this machine.
Namespace Global.System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly QueryText As String

        Public Sub New(ByVal queryString As String)
            QueryText = queryString
        End Sub

        Public Function [Get]() As List(Of ManagementObject)
            Dim Result As New List(Of ManagementObject)
            If QueryText.ToUpperInvariant().Contains("WIN32_DISKDRIVE") Then
                Result.Add(New ManagementObject(MachineSignature()))
            End If
            Return Result
        End Function

        Private Shared Function MachineSignature() As UInteger
            Dim Id As String = Environment.MachineName
            For Each IdFile As String In {"/etc/machine-id", "/var/lib/dbus/machine-id"}
                If IO.File.Exists(IdFile) Then
                    Id = IO.File.ReadAllText(IdFile).Trim()
                    Exit For
                End If
            Next
            Dim Hash As Byte() = Security.Cryptography.SHA1.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(Id))
            Return BitConverter.ToUInt32(Hash, 0)
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly Signature As UInteger

        Public Sub New(ByVal diskSignature As UInteger)
            Signature = diskSignature
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If String.Equals(propertyName, "signature", StringComparison.OrdinalIgnoreCase) Then Return Signature
                Return Nothing
            End Get
        End Property
    End Class

End Namespace
