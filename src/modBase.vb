' Declares program-wide shared state as public module fields, which any code in the project can
' read or write without qualification or creating an instance.
Imports Microsoft.Win32

Module modBase

    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until code sizes it with ReDim or assigns an
    ''' array.
    ''' </summary>
    Public intMasterPrime() As Integer
    Public intMasterPrimeCount As Integer
    Public intThread As Integer
    Public strVersion As String

    Public intProcessors As Integer
    Public strMaker As String
    Public strSystemProductName As String
    Public strCpu As String
    Public strTime10K As String
    Public strTime100K As String
    Public strTime1M As String
    Public strTime10M As String
    Public strTime100M As String
    Public strTime1T As String
    Public intThread100M As Integer

End Module
