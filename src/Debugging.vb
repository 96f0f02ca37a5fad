Imports System.ComponentModel
Imports System.Runtime.InteropServices
''' <summary>
''' Describes the result of the last API call for the debug output.
''' </summary>
Friend Class Debugging

    ' **************************************************************************
    '                                ResultOfAPICall
    '
    ' Returns:  the function's name with the text of the last Win32 error.
    '**************************************************************************

    Friend Function ResultOfAPICall(ByVal functionName As String) As String

        Return functionName & "  Result = " & New Win32Exception(Marshal.GetLastWin32Error()).Message

    End Function

End Class
