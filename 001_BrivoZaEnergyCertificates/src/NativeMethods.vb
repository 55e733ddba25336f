' Declares kernel32 entry points for reading and writing keys in INI-style profile files, with
' SetLastError set so callers can read the Win32 error code after a failed call.
Imports System.Runtime.InteropServices
Imports System.Text

Friend NotInheritable Class NativeMethods

	<DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileString", SetLastError:=True)> _
	Friend Shared Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
	End Function

	<DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileString", SetLastError:=True)> _
	Friend Shared Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
	End Function

	''' <summary>
	''' The private constructor prevents instances, because every member is Shared.
	''' </summary>
	Private Sub New()
	End Sub
End Class
