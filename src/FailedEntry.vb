' Describes one failed entry in a layout that can be marshaled to unmanaged memory, where the four
' string fields become fixed-size inline character buffers.
Option Explicit On
Option Strict On

Public Structure FailedEntry
    ''' <summary>
    ''' ByValTStr with SizeConst embeds the string as a fixed run of characters (36 here, 128 or 256
    ''' below), so longer values are cut off when marshaled.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=36)> _
    Public archUser As String
    Public archDate As UInteger
    Public BLOB As Integer
    Public FTS As Integer
    Public FEUID As Integer
    Public port As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=128)> _
    Public source As String
    Public eTime As UInteger
    Public prePos As Integer
    Public postPos As Integer
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=256)> _
    Public errorStr As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=128)> _
    Public comment As String
    Public rowPos As Integer
End Structure
