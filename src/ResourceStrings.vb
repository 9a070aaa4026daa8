' Holds module-level state for binary reading: a reader, byte buffers, a length, a position, and
' integer-keyed display strings.
Option Strict Off
Option Explicit On
Imports System.IO


Module ResourceStrings
    Private ioReader As BinaryReader

    Private bByte() As Byte
    Private sLength As Short
    Private iDataPosition As Int32
    Private byData() As Byte
    Private ReadOnly dicDisplay As New Dictionary(Of Integer, String)(28)

End Module
