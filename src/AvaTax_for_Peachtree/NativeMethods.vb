' Gathers the platform-invoke declarations used here. These are two BTRCALL overloads from
' w3btrv7.dll, kernel32 calls for reading, writing and flushing profile files and for expanding
' short paths, and user32 GetWindowRect with its RECT layout. Character sets differ from call to
' call: the profile string read uses Unicode, while the profile writes and the integer read go
' through ANSI entry points.
Namespace AvaTax_for_Peachtree
''' <summary>
''' Holds only Shared and Declare members, and is Friend and NotInheritable, so it serves as a
''' holder for native signatures inside this assembly.
''' </summary>
Friend NotInheritable Class NativeMethods
	''' <summary>
	''' Sequential layout keeps the four Integer fields in the order and size of the Win32 RECT, so
	''' GetWindowRect can fill the structure in place.
	''' </summary>
	<System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)>
	Public Structure RECT
		''' <summary>
		''' Left side of rectangle.
		''' </summary>
		Public Left As Integer
		''' <summary>
		''' Top side of rectangle.
		''' </summary>
		Public Top As Integer
		''' <summary>
		''' Right side of rectangle.
		''' </summary>
		Public Right As Integer
		''' <summary>
		''' Bottom side of rectangle.
		''' </summary>
		Public Bottom As Integer
	End Structure

	''' <summary>
	''' Overload for a data buffer in unmanaged memory given as an IntPtr. The position block is
	''' marshalled as a 128-byte array and the key buffer as 255 bytes, dataLength is ByRef so the
	''' call can write a length back, and the Short result is the call's status.
	''' </summary>
	Public Declare Function BTRCALL Lib "w3btrv7.dll" Alias "BTRCALL" (ByVal Operation As Short, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPArray, sizeconst:=128)> ByVal posBlk() As Byte, ByVal dataBuffer As IntPtr, ByRef dataLength As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPArray, sizeconst:=255)> ByVal keyBuffer() As Byte, ByVal keyLength As Byte, ByVal keyNum As Short) As Short
	''' <summary>
	''' Same entry point, but the data buffer is a BTR_VERSION structure passed by reference, so the
	''' call writes straight into it.
	''' </summary>
	Public Declare Function BTRCALL Lib "w3btrv7.dll" Alias "BTRCALL" (ByVal Operation As Short, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPArray, sizeconst:=128)> ByVal posBlk() As Byte, ByRef DataBuffer As BTR_VERSION, ByRef dataLength As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPArray, sizeconst:=255)> ByVal keyBuffer() As Byte, ByVal keyLength As Byte, ByVal keyNum As Short) As Short

	''' <summary>
	''' Unicode entry point with SetLastError, so Marshal.GetLastWin32Error is meaningful
	''' afterwards. nSize is the StringBuilder capacity in characters, and the result is the number
	''' of characters copied.
	''' </summary>
	<System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileString", CharSet:=System.Runtime.InteropServices.CharSet.Unicode, SetLastError:=True)>
	Friend Shared Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
	End Function

	''' <summary>
	''' Declare without Auto marshals strings as ANSI, matching the A entry point.
	''' </summary>
	Friend Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

	Friend Declare Function GetPrivateProfileInt Lib "kernel32.dll" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

	''' <summary>
	''' Second signature for the same ANSI write call, with Integer names so callers can pass 0 for
	''' section, key and value. When all three are null, Windows flushes its cached copy of the
	''' named file.
	''' </summary>
	Friend Declare Function FlushPrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As Integer, ByVal lpKeyName As Integer, ByVal lpString As Integer, ByVal lpFileName As String) As Integer

	''' <summary>
	''' Obtains the coordinates of a window's upper-left and lower-right corners.
	''' </summary>
	''' <param name="hwnd">Handle to the window.</param>
	''' <param name="lpRect">Destination Rectangle structure.</param>
	''' <returns>True if succeeded, False otherwise.</returns>
	Public Declare Function GetWindowRect Lib "user32.dll" (ByVal hwnd As IntPtr, ByRef lpRect As RECT) As Boolean

	''' <summary>
	''' Explicit LPWStr marshalling passes wide strings, and cchBuffer is the buffer size in
	''' characters. The result is the length written, or the size needed if the buffer is too small,
	''' or 0 on failure.
	''' </summary>
	Public Declare Auto Function GetLongPathName Lib "kernel32.dll" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPWStr)> ByVal lpszShortPath As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPWStr)> ByVal lpszLongPath As System.Text.StringBuilder, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U4)> ByVal cchBuffer As Integer) As Integer

End Class
End Namespace
