' Stands in for WMI (Windows Management Instrumentation), which this machine does not have.
' CreateObject("WbemScripting.SWbemLocator") finds this class by its ProgId. It answers the two
' queries Form1 makes from this machine's own data; a value the machine does not expose is "".

<ProgId("WbemScripting.SWbemLocator")>
Public Class SWbemLocator

    Public Function ConnectServer() As SWbemServices
        Return New SWbemServices
    End Function

End Class

Public Class SWbemServices

    Public Function ExecQuery(strQuery As String) As List(Of SWbemObject)
        Dim objItems As New List(Of SWbemObject)
        Select Case strQuery
            Case "Select * From Win32_ComputerSystem"
                objItems.Add(New SWbemObject With {
                    .Manufacturer = ReadValue("/sys/class/dmi/id/sys_vendor"),
                    .Model = ReadValue("/sys/class/dmi/id/product_name")})
            Case "Select * From CIM_Processor"
                If File.Exists("/proc/cpuinfo") Then
                    For Each strLine In File.ReadAllLines("/proc/cpuinfo")
                        If strLine.StartsWith("model name") Then
                            objItems.Add(New SWbemObject With {.Name = strLine.Substring(strLine.IndexOf(":") + 1)})
                        End If
                    Next
                End If
                If objItems.Count = 0 Then objItems.Add(New SWbemObject)
        End Select
        Return objItems
    End Function

    Private Shared Function ReadValue(strPath As String) As String
        If File.Exists(strPath) Then Return File.ReadAllText(strPath).Trim()
        Return ""
    End Function

End Class

Public Class SWbemObject
    Public Manufacturer As String = ""
    Public Model As String = ""
    Public Name As String = ""
End Class
