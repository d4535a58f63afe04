' Stand-in for the device registry of the RAPI library OpenNETCF.Desktop.Communication. The keys
' live in registry.txt in the device folder (RAPI_DEVICE): a "[HKEY_...\Key\Path]" line opens a
' key, each "Name=Value" line below it is a value, "dword:N" for a number, plain text otherwise.
Imports System.IO

Namespace OpenNETCF.Desktop.Communication

    Public Class CERegistry
        Public Shared ReadOnly CurrentUser As New CERegistryKey("HKEY_CURRENT_USER")
        Public Shared ReadOnly LocalMachine As New CERegistryKey("HKEY_LOCAL_MACHINE")
    End Class

    Public Class CERegistryKey
        Private ReadOnly keyname As String

        Friend Sub New(ByVal name As String)
            keyname = name
        End Sub

        Private Shared ReadOnly Property StoreFile() As String
            Get
                Return Path.Combine(RAPI.Root, "registry.txt")
            End Get
        End Property

        Private Shared Function Load() As Dictionary(Of String, Dictionary(Of String, Object))
            Dim keys As New Dictionary(Of String, Dictionary(Of String, Object))(StringComparer.OrdinalIgnoreCase)
            Dim values As Dictionary(Of String, Object) = Nothing
            If Not File.Exists(StoreFile) Then Return keys
            For Each line As String In File.ReadAllLines(StoreFile)
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    values = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    keys(line.Substring(1, line.Length - 2)) = values
                ElseIf line.Contains("=") AndAlso values IsNot Nothing Then
                    Dim value As String = line.Substring(line.IndexOf("=") + 1)
                    If value.StartsWith("dword:") Then
                        values(line.Remove(line.IndexOf("="))) = CInt(value.Substring(6))
                    Else
                        values(line.Remove(line.IndexOf("="))) = value
                    End If
                End If
            Next
            Return keys
        End Function

        Private Shared Sub Save(ByVal keys As Dictionary(Of String, Dictionary(Of String, Object)))
            Dim lines As New List(Of String)
            For Each key As KeyValuePair(Of String, Dictionary(Of String, Object)) In keys
                lines.Add("[" & key.Key & "]")
                For Each value As KeyValuePair(Of String, Object) In key.Value
                    If TypeOf value.Value Is Integer Then
                        lines.Add(value.Key & "=dword:" & CStr(value.Value))
                    Else
                        lines.Add(value.Key & "=" & CStr(value.Value))
                    End If
                Next
            Next
            File.WriteAllLines(StoreFile, lines.ToArray)
        End Sub

        ''' <summary>
        ''' Takes a subkey path as written, but for an optional leading backslash: "\A\B" names "A\B".
        ''' </summary>
        Private Shared Function Normalize(ByVal keypath As String) As String
            Return keypath.TrimStart("\"c)
        End Function

        Private Function Values() As Dictionary(Of String, Object)
            Dim keys As Dictionary(Of String, Dictionary(Of String, Object)) = Load()
            If Not keys.ContainsKey(keyname) Then Return New Dictionary(Of String, Object)
            Return keys(keyname)
        End Function

        Public Function CreateSubKey(ByVal subkey As String) As CERegistryKey
            Dim keys As Dictionary(Of String, Dictionary(Of String, Object)) = Load()
            Dim name As String = keyname & "\" & Normalize(subkey)
            If Not keys.ContainsKey(name) Then
                keys(name) = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                Save(keys)
            End If
            Return New CERegistryKey(name)
        End Function

        Public Function OpenSubKey(ByVal subkey As String, Optional ByVal writable As Boolean = False) As CERegistryKey
            Dim name As String = keyname & "\" & Normalize(subkey)
            If Not Load().ContainsKey(name) Then Return Nothing
            Return New CERegistryKey(name)
        End Function

        Public Function GetValue(ByVal name As String, Optional ByVal defaultvalue As Object = Nothing) As Object
            Dim found As Object = Nothing
            If Values().TryGetValue(name, found) Then Return found
            Return defaultvalue
        End Function

        Public Sub SetValue(ByVal name As String, ByVal value As Object)
            Dim keys As Dictionary(Of String, Dictionary(Of String, Object)) = Load()
            If Not keys.ContainsKey(keyname) Then keys(keyname) = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            keys(keyname)(name) = value
            Save(keys)
        End Sub

        Public Sub DeleteValue(ByVal name As String, Optional ByVal throwonmissing As Boolean = True)
            Dim keys As Dictionary(Of String, Dictionary(Of String, Object)) = Load()
            If keys.ContainsKey(keyname) AndAlso keys(keyname).Remove(name) Then
                Save(keys)
            ElseIf throwonmissing Then
                Throw New ArgumentException("No value " & name & " under " & keyname)
            End If
        End Sub

        ''' <summary>
        ''' Close does nothing in this stub, since every call here reloads and rewrites
        ''' registry.txt; the library's Close releases the key's handle on the device.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

End Namespace
