' Holds one log record as public fields; a new instance has zero numbers and Nothing strings, with
' no validation.
Option Explicit On
Option Strict On

Public Structure ELogEntry
    Public ID As Integer
    Public type As Integer
    Public sysErr As Integer
    Public ETime As UInteger
    Public user As String
    Public ip As Integer
    Public port As Integer
    Public linkID As Integer
    Public linkFile As Integer
    Public BLOB As Integer
    Public msg As String
End Structure
