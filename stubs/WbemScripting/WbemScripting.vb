' Stand-in for the WMI scripting library (WbemScripting), which is a Windows service reached
' through COM. It holds just the members that PCTimerConfig calls: the locator connects, and the
' query for Win32_UserAccount gives one object with a Name for each account in /etc/passwd.

Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("WbemScripting.SWbemLocator")>
Public Class SWbemLocator
    Public Function ConnectServer(ByVal strServer As String) As SWbemServices
        Return New SWbemServices()
    End Function
End Class

Public Class SWbemServices
    Public Function ExecQuery(ByVal strQuery As String) As SWbemObjectSet
        If Not strQuery.EndsWith("Win32_UserAccount", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException(strQuery)
        Dim accounts As New SWbemObjectSet()
        For Each line In File.ReadAllLines("/etc/passwd")
            If line.Contains(":") Then accounts.Add(New SWbemObject With {.Name = line.Substring(0, line.IndexOf(":"))})
        Next
        Return accounts
    End Function
End Class

Public Class SWbemObjectSet
    Inherits List(Of SWbemObject)
End Class

Public Class SWbemObject
    Public Property Name As String
End Class
