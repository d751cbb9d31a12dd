''' <summary>
''' Finds primes by trial division, dividing odd candidates only by odd primes and adding the next
''' prime to the divisors when a candidate passes the square of the largest one. StartSingle and
''' StartMultiBase fill intMasterPrime from 2 upward. StartMultiBase also leaves intMax,
''' intNextIndex and intPrimeCount where a stepped scan can resume. StartMulti then tests intStart,
''' intStart + intStep and so on up to intMax against intMasterPrime and keeps what it finds in
''' intPrime. For that, the master table must already hold every prime up to the square root of
''' intMax.
''' </summary>
Public Class clsPrime

    Public intMax As Integer
    Public intStart As Integer
    Public intMasterPrimeMax As Integer
    Public intStep As Integer
    Public intPrime() As Integer
    ''' <summary>
    ''' In the two table builders this is the index of the last stored prime until the final
    ''' increment; in StartMulti it is the number of entries in intPrime.
    ''' </summary>
    Public intPrimeCount As Integer
    ''' <summary>
    ''' Candidates are divided by the primes at indices 1 to this; index 0, which holds 2, is
    ''' skipped because only odd candidates are tried.
    ''' </summary>
    Public intNextIndex As Integer

    Function StartSingle()

        Dim intGuess As Integer
        Dim intSquaredLastPrime As Integer
        Dim blnIsPrime As Boolean
        Dim intIndex1 As Integer
        Dim intIndex2 As Integer

        ' Size estimate from n / ln n with a margin; for intMax 100 it gives about 125 slots.
        intGuess = intMax / Math.Log(intMax) * 1.15 + 100
        ReDim intMasterPrime(intGuess)

        intMasterPrime(0) = 2
        intMasterPrime(1) = 3
        intPrimeCount = 1
        intNextIndex = 1
        intSquaredLastPrime = intMasterPrime(1) * intMasterPrime(1)
        blnIsPrime = True

        For intIndex1 = 5 To intMax Step 2
            For intIndex2 = 1 To intNextIndex
                If (intIndex1 Mod intMasterPrime(intIndex2) = 0) Then
                    blnIsPrime = False
                    Exit For
                End If
            Next
            If (blnIsPrime = True) Then
                intPrimeCount += 1
                intMasterPrime(intPrimeCount) = intIndex1
            Else
                blnIsPrime = True
            End If
            ' If the next candidate would pass the square of the largest divisor, the next prime
            ' becomes a divisor. After 9 is tested, the next candidate 11 is past 9, so 5 is added
            ' and the limit becomes 25; that prime is already stored because it is below its own
            ' square.
            If (intIndex1 + 2 > intSquaredLastPrime) Then
                intNextIndex += 1
                intSquaredLastPrime = intMasterPrime(intNextIndex) * intMasterPrime(intNextIndex)
            End If
        Next

        ' Index 0 holds 2, so adding one turns the last index into a count.
        intPrimeCount += 1
        intMasterPrimeCount = intPrimeCount
        Return intPrimeCount
    End Function

    Public Function StartMultiBase() As Integer

        Dim intGuess As Integer
        Dim intSquaredLastPrime As Integer
        Dim blnIsPrime As Boolean
        Dim intIndex1 As Integer
        Dim intTempMaxBoundary As Integer
        Dim intIncrement As Integer
        Dim intIndex2 As Integer

        intGuess = intMasterPrimeMax / Math.Log(intMasterPrimeMax) * 1.15 + 100
        ReDim intMasterPrime(intGuess)

        intMasterPrime(0) = 2
        intMasterPrime(1) = 3
        intPrimeCount = 1
        intNextIndex = 1
        intSquaredLastPrime = intMasterPrime(1) * intMasterPrime(1)

        blnIsPrime = True
        intIndex1 = 3
        Do
            intIndex1 += 2
            For intIndex2 = 1 To intNextIndex
                If (intIndex1 Mod intMasterPrime(intIndex2) = 0) Then
                    blnIsPrime = False
                    Exit For
                End If
            Next
            If (blnIsPrime = True) Then
                intPrimeCount += 1
                intMasterPrime(intPrimeCount) = intIndex1
                ' Stops at the first prime above intMasterPrimeMax, so the table reaches past it.
                If (intIndex1 > intMasterPrimeMax) Then Exit Do
            Else
                blnIsPrime = True
            End If
            If (intIndex1 + 2 > intSquaredLastPrime) Then
                intNextIndex += 1
                intSquaredLastPrime = intMasterPrime(intNextIndex) * intMasterPrime(intNextIndex)
            End If
        Loop

        ' Extends the scan up to the next number ending in 3, so intMax ends in 5 and every odd
        ' number below it has been tested. For example, a max of 100 stops at 101, then 103 is
        ' tested and intMax becomes 105.
        If ((intIndex1 Mod 10 <> 3) And (intIndex1 Mod 10 <> 5)) Then
            intTempMaxBoundary = intIndex1
            intIncrement = 3 - intIndex1 Mod 10
            ' For a last digit of 7 or 9, 3 minus it gives -4 or -6, which become 6 or 4.
            If (intIncrement < 0) Then intIncrement += 10
            intMax = intTempMaxBoundary + intIncrement

            For intIndex1 = intTempMaxBoundary + 2 To intMax Step 2
                For intIndex2 = 1 To intNextIndex
                    If (intIndex1 Mod intMasterPrime(intIndex2) = 0) Then
                        blnIsPrime = False
                        Exit For
                    End If
                Next
                If (blnIsPrime = True) Then
                    intPrimeCount += 1
                    intMasterPrime(intPrimeCount) = intIndex1
                Else
                    blnIsPrime = True
                End If
                If (intIndex1 + 2 > intSquaredLastPrime) Then
                    intNextIndex += 1
                    intSquaredLastPrime = intMasterPrime(intNextIndex) * intMasterPrime(intNextIndex)
                End If
            Next
        ElseIf (intIndex1 Mod 10 = 3) Then
            intIndex1 += 2
        End If

        intPrimeCount += 1
        intMasterPrimeCount = intPrimeCount
        ' The For loop leaves intIndex1 one step past its limit, so here it ends in 5.
        intMax = intIndex1
        Return intPrimeCount
    End Function

    Function StartMulti()

        Dim dblGuess As Double
        Dim intSquaredLastPrime As Integer
        Dim blnIsPrime As Boolean
        Dim intIndex1 As Integer
        Dim intIndex2 As Integer

        dblGuess = intMax / Math.Log(intMax) * 1.2 + 100
        ' The estimated prime count is split by intThread, and the surplus is trimmed at the end.
        ReDim intPrime(dblGuess / (intThread * 0.5))
        intPrimeCount = 0

        ' Resumes from the divisor index left in intNextIndex and moves it on at most once before
        ' the loop.
        intSquaredLastPrime = intMasterPrime(intNextIndex) * intMasterPrime(intNextIndex)
        If (intStart > intSquaredLastPrime) Then
            intNextIndex += 1
            intSquaredLastPrime = intMasterPrime(intNextIndex) * intMasterPrime(intNextIndex)
        End If
        blnIsPrime = True

        For intIndex1 = intStart To intMax Step intStep
            For intIndex2 = 1 To intNextIndex
                If (intIndex1 Mod intMasterPrime(intIndex2) = 0) Then
                    blnIsPrime = False
                    Exit For
                End If
            Next
            If (blnIsPrime = True) Then
                ' Unlike the master table, intPrime is filled from index 0, so intPrimeCount is
                ' already a count.
                intPrime(intPrimeCount) = intIndex1
                intPrimeCount += 1
            Else
                blnIsPrime = True
            End If
            If (intIndex1 + intStep > intSquaredLastPrime) Then
                intNextIndex += 1
                intSquaredLastPrime = intMasterPrime(intNextIndex) * intMasterPrime(intNextIndex)
            End If
        Next

        ' Trims the array to the primes found; with none found, the bound -1 leaves an empty
        ' array.
        ReDim Preserve intPrime(intPrimeCount - 1)
        Return intPrimeCount
    End Function

End Class
