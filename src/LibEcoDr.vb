Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

' Declarations of the native data-file library LibEcoDr.dll of the game client.
Public Class LibEcoDr
	' Opens the install folder's data files; returns 0 on failure.
	Public Declare Unicode Function InitializeW Lib "LibEcoDr.dll" (<MarshalAs(UnmanagedType.LPWStr)> ByVal RootPath As String) As Integer
	' Looks up FileName in data file DatNo; returns 0 when it is missing, else sets FileSize in bytes.
	Public Declare Unicode Function TestNamedDatFileW Lib "LibEcoDr.dll" (ByVal DatNo As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal FileName As String, ByRef FileSize As Integer) As Integer
	' Copies Size bytes of the file that TestNamedDatFileW found into Buffer.
	Public Declare Sub GetReadBuffer Lib "LibEcoDr.dll" (ByVal Buffer As Byte(), ByVal Size As Integer)
End Class
