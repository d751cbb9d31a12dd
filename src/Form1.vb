' Benchmarks prime counting up to a chosen limit on one or more threads, keeps the fastest time
' per limit, and submits the best 100,000,000 result to an online ranking. Form load reads the
' machine's maker, model and CPU through WMI and preselects a thread count from the core count.
' StartBench runs a base stage on one clsPrime, then worker clsPrime objects on background
' threads, and merges their primes into the shared intMasterPrime array. A new best 100,000,000
' time sets strTime100M and intThread100M and enables btnWeb, whose handler later reads those
' values for submission.
Imports System.IO
Imports System.Threading
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography

Public Class Form1

    ''' <summary>
    ''' Clears the best-time strings, because an empty string is what StartBench treats as "no
    ''' record yet", then fills the title and hardware labels and sets default combo selections.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        strTime10K = ""
        strTime100K = ""
        strTime1M = ""
        strTime10M = ""
        strTime100M = ""
        strTime1T = ""

        ' The suffix "(x86)" is appended to the file version, and that combined string is sent
        ' later as the "v" field of a ranking submission.
        Dim Version As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        strVersion = Version.FileVersion & "(x86)"
        Me.Text = Me.Text & "   Ver " & strVersion
        Dim objSWbemLocator
        Dim objWMIService
        Dim objItems
        Dim objItem
        ' Late-bound WMI through the scripting locator; ConnectServer with no arguments targets
        ' the local machine.
        objSWbemLocator = CreateObject("WbemScripting.SWbemLocator")
        objWMIService = objSWbemLocator.ConnectServer()
        objItems = objWMIService.ExecQuery("Select * From Win32_ComputerSystem")
        ' If WMI returns several items, each overwrites the previous one, so the last item's
        ' manufacturer and model are kept.
        For Each objItem In objItems
            strMaker = Trim(objItem.Manufacturer.ToString)
            strSystemProductName = Trim(objItem.Model.ToString)
        Next
        lblMaker.Text = "製造メーカー : " & strMaker
        lblModel.Text = "製品名 : " & strSystemProductName


        objItems = objWMIService.ExecQuery("Select * From CIM_Processor")
        For Each objItem In objItems
            strCpu = Trim(objItem.Name.ToString)
        Next
        ' Each Replace pass turns pairs of spaces into single spaces, so runs longer than two need
        ' several passes; "A    B" (four spaces) becomes "A  B" and then "A B". An empty name has
        ' no double space, so the loop exits after one pass.
        Do
            strCpu = Replace(strCpu, "  ", " ")
        Loop Until InStr(strCpu, "  ") = 0
        lblCpu.Text = "CPU : " & strCpu
        intProcessors = Environment.ProcessorCount
        lblCore.Text = "CPUコア数 : " & intProcessors
        ' Other core counts, including 12 and 16, preselect one thread.
        Select Case intProcessors
            Case 2
                cboThread.SelectedIndex = 1
            Case 4
                cboThread.SelectedIndex = 2
            Case 8
                cboThread.SelectedIndex = 3
            Case Else
                cboThread.SelectedIndex = 0
        End Select
        ' These values decide the limit and the thread count only when StartBench reads
        ' SelectedItem.
        cboMax.SelectedIndex = 4
    End Sub

    ''' <summary>
    ''' Disables the start button and both combos before the run, so the settings cannot change
    ''' while StartBench reads them.
    ''' </summary>
    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        btnStart.Enabled = False
        btnStart.Text = "実行中"
        cboThread.Enabled = False
        cboMax.Enabled = False
        StartBench()
    End Sub

    ''' <summary>
    ''' Runs synchronously on the UI thread, so the Join calls block the form until every worker
    ''' finishes. It times the whole run, reports the count, and updates the best time for the
    ''' chosen limit. Only thread counts of 1, 2, 4, 8, 12 and 16 have a branch; any other value
    ''' skips all computation.
    ''' </summary>
    Private Sub StartBench()
        Dim i, j, c, max, intTime, intMasterPrimeMax As Integer
        Dim w As New Stopwatch()
        Dim Prime(16) As clsPrime
        Dim t(16) As Thread
        w.Start()
        intThread = cboThread.SelectedItem

        max = cboMax.SelectedItem
        Select Case intThread
            ' Single-thread path: one clsPrime gets the full limit, and no merging is done here.
            Case 1
                Prime(0) = New clsPrime
                Prime(0).intMax = max
                Prime(0).StartSingle()
            Case 2
                ' Assigning the Double square root to an Integer rounds it, and an even result is
                ' bumped to odd. For example, 100,000,000 gives 10000 and then 10001, and
                ' 1,000,000,000 gives 31622.78 rounded to 31623, which stays.
                intMasterPrimeMax = Math.Sqrt(max)
                If intMasterPrimeMax Mod 2 = 0 Then
                    intMasterPrimeMax += 1
                End If

                ' Prime(0) runs the base stage first and synchronously. Its intMax and
                ' intNextIndex are read afterwards to seed every worker, so it must finish before
                ' any worker is created.
                Prime(0) = New clsPrime
                Prime(0).intMasterPrimeMax = intMasterPrimeMax
                Prime(0).StartMultiBase()

                ' With base end B, the four workers start at B+2, B+4, B+6 and B+8, and each steps
                ' by 10. The same layout is used in the 4-thread branch.
                For i = 1 To 4
                    Prime(i) = New clsPrime
                    Prime(i).intMax = max
                    Prime(i).intNextIndex = Prime(0).intNextIndex
                    Prime(i).intStart = Prime(0).intMax + i * 2
                    Prime(i).intStep = 10
                    t(i) = New Thread(AddressOf Prime(i).StartMulti)
                    t(i).IsBackground = True
                Next
                ' Workers run in two waves of two: 1 and 2 are joined before 3 and 4 start, so at
                ' most two run at once.
                t(1).Start()
                t(2).Start()

                t(1).Join()
                t(2).Join()
                t(3).Start()
                t(4).Start()

                t(3).Join()
                t(4).Join()

                ' c keeps the count left by the base stage, so the workers' primes are appended
                ' after the existing entries. ReDim Preserve keeps those entries while the array
                ' grows to the new total.
                c = intMasterPrimeCount
                intMasterPrimeCount = intMasterPrimeCount + Prime(1).intPrimeCount + Prime(2).intPrimeCount + Prime(3).intPrimeCount + Prime(4).intPrimeCount
                ReDim Preserve intMasterPrime(intMasterPrimeCount - 1)
                For i = 1 To 4
                    For j = 0 To Prime(i).intPrimeCount - 1
                        intMasterPrime(c) = Prime(i).intPrime(j)
                        c += 1
                    Next j
                Next i

                ' Workers cover interleaved sequences and are copied one after another, so the
                ' merged array is out of order until this sort.
                Array.Sort(intMasterPrime)

            ' Same split as the two-thread branch, but all four workers are started immediately
            ' and then joined together.
            Case 4
                intMasterPrimeMax = Math.Sqrt(max)
                If intMasterPrimeMax Mod 2 = 0 Then
                    intMasterPrimeMax += 1
                End If
                Prime(0) = New clsPrime
                Prime(0).intMasterPrimeMax = intMasterPrimeMax
                Prime(0).StartMultiBase()
                For i = 1 To 4
                    Prime(i) = New clsPrime
                    Prime(i).intMax = max
                    Prime(i).intNextIndex = Prime(0).intNextIndex
                    Prime(i).intStart = Prime(0).intMax + i * 2
                    Prime(i).intStep = 10
                    t(i) = New Thread(AddressOf Prime(i).StartMulti)
                    t(i).IsBackground = True
                    t(i).Start()
                Next

                For i = 1 To 4
                    t(i).Join()
                Next

                c = intMasterPrimeCount
                For i = 1 To 4
                    intMasterPrimeCount += Prime(i).intPrimeCount
                Next
                ReDim Preserve intMasterPrime(intMasterPrimeCount - 1)
                For i = 1 To 4
                    For j = 0 To Prime(i).intPrimeCount - 1
                        intMasterPrime(c) = Prime(i).intPrime(j)
                        c += 1
                    Next j
                Next i

                Array.Sort(intMasterPrime)

            Case 8
                intMasterPrimeMax = Math.Sqrt(max)
                If intMasterPrimeMax Mod 2 = 0 Then
                    intMasterPrimeMax += 1
                End If
                Prime(0) = New clsPrime
                Prime(0).intMasterPrimeMax = intMasterPrimeMax
                Prime(0).StartMultiBase()
                For i = 1 To 8
                    Prime(i) = New clsPrime
                    Prime(i).intMax = max
                    Prime(i).intNextIndex = Prime(0).intNextIndex
                    ' The (i - 1) \ 4 term adds 2 for each further group of four workers. Workers
                    ' 1–4 start at B+2 to B+8, and workers 5–8 start at B+12 to B+18, all stepping
                    ' by 20.
                    Prime(i).intStart = Prime(0).intMax + i * 2 + ((i - 1) \ 4) * 2
                    Prime(i).intStep = 20
                    t(i) = New Thread(AddressOf Prime(i).StartMulti)
                    t(i).IsBackground = True
                    t(i).Start()
                Next

                For i = 1 To 8
                    t(i).Join()
                Next

                c = intMasterPrimeCount
                For i = 1 To 8
                    intMasterPrimeCount += Prime(i).intPrimeCount
                Next
                ReDim Preserve intMasterPrime(intMasterPrimeCount - 1)
                For i = 1 To 8
                    For j = 0 To Prime(i).intPrimeCount - 1
                        intMasterPrime(c) = Prime(i).intPrime(j)
                        c += 1
                    Next j
                Next i

                Array.Sort(intMasterPrime)
            ' Same offset formula with step 30: the third group, workers 9–12, starts at B+22,
            ' B+24, B+26 and B+28.
            Case 12
                intMasterPrimeMax = Math.Sqrt(max)
                If intMasterPrimeMax Mod 2 = 0 Then
                    intMasterPrimeMax += 1
                End If
                Prime(0) = New clsPrime
                Prime(0).intMasterPrimeMax = intMasterPrimeMax
                Prime(0).StartMultiBase()
                For i = 1 To 12
                    Prime(i) = New clsPrime
                    Prime(i).intMax = max
                    Prime(i).intNextIndex = Prime(0).intNextIndex
                    Prime(i).intStart = Prime(0).intMax + i * 2 + ((i - 1) \ 4) * 2
                    Prime(i).intStep = 30
                    t(i) = New Thread(AddressOf Prime(i).StartMulti)
                    t(i).IsBackground = True
                    t(i).Start()
                Next

                For i = 1 To 12
                    t(i).Join()
                Next

                c = intMasterPrimeCount
                For i = 1 To 12
                    intMasterPrimeCount += Prime(i).intPrimeCount
                Next
                ReDim Preserve intMasterPrime(intMasterPrimeCount - 1)
                For i = 1 To 12
                    For j = 0 To Prime(i).intPrimeCount - 1
                        intMasterPrime(c) = Prime(i).intPrime(j)
                        c += 1
                    Next j
                Next i

                Array.Sort(intMasterPrime)
            ' Step 40: the fourth group, workers 13–16, starts at B+32 to B+38.
            Case 16
                intMasterPrimeMax = Math.Sqrt(max)
                If intMasterPrimeMax Mod 2 = 0 Then
                    intMasterPrimeMax += 1
                End If
                Prime(0) = New clsPrime
                Prime(0).intMasterPrimeMax = intMasterPrimeMax
                Prime(0).StartMultiBase()
                For i = 1 To 16
                    Prime(i) = New clsPrime
                    Prime(i).intMax = max
                    Prime(i).intNextIndex = Prime(0).intNextIndex
                    Prime(i).intStart = Prime(0).intMax + i * 2 + ((i - 1) \ 4) * 2
                    Prime(i).intStep = 40
                    t(i) = New Thread(AddressOf Prime(i).StartMulti)
                    t(i).IsBackground = True
                    t(i).Start()
                Next

                For i = 1 To 16
                    t(i).Join()
                Next

                c = intMasterPrimeCount
                For i = 1 To 16
                    intMasterPrimeCount += Prime(i).intPrimeCount
                Next
                ReDim Preserve intMasterPrime(intMasterPrimeCount - 1)
                For i = 1 To 16
                    For j = 0 To Prime(i).intPrimeCount - 1
                        intMasterPrime(c) = Prime(i).intPrime(j)
                        c += 1
                    Next j
                Next i

                Array.Sort(intMasterPrime)
        End Select

        ' The elapsed milliseconds include the base stage, the workers, the merge and the sort.
        w.Stop()
        intTime = w.ElapsedMilliseconds
        MsgBox(max & "までの計測が終わりました。" & vbCrLf & _
               "スレッド数 : " & intThread & vbCrLf & _
               "素数の数 : " & intMasterPrimeCount & vbCrLf & _
               "計算時間 : " & intTime / 1000 & " 秒")

        ' Drops the references to the clsPrime objects, including their per-worker prime arrays.
        For i = 0 To 16
            Prime(i) = Nothing
        Next i

        ' Best times are kept as millisecond strings and replaced only on an empty record or a
        ' strictly faster run. An equal time leaves both the record and its label unchanged.
        Select Case max
            Case 10 * 1000
                If strTime10K = "" Then
                    strTime10K = intTime.ToString
                    lbl10K.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                ElseIf CInt(strTime10K) > intTime Then
                    strTime10K = intTime.ToString
                    lbl10K.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                End If
            Case 100 * 1000
                If strTime100K = "" Then
                    strTime100K = intTime.ToString
                    lbl100K.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                ElseIf CInt(strTime100K) > intTime Then
                    strTime100K = intTime.ToString
                    lbl100K.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                End If
            Case 1000 * 1000
                If strTime1M = "" Then
                    strTime1M = intTime.ToString
                    lbl1M.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                ElseIf CInt(strTime1M) > intTime Then
                    strTime1M = intTime.ToString
                    lbl1M.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                End If
            Case 10 * 1000 * 1000
                If strTime10M = "" Then
                    strTime10M = intTime.ToString
                    lbl10M.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                ElseIf CInt(strTime10M) > intTime Then
                    strTime10M = intTime.ToString
                    lbl10M.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                End If
            ' Only this limit records its thread count and enables submission, so a later
            ' submission uses the best 100,000,000 time and the thread count that produced it.
            Case 100 * 1000 * 1000
                If strTime100M = "" Then
                    strTime100M = intTime.ToString
                    lbl100M.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                    intThread100M = intThread
                    btnWeb.Enabled = True
                ElseIf CInt(strTime100M) > intTime Then
                    strTime100M = intTime.ToString
                    lbl100M.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                    intThread100M = intThread
                    btnWeb.Enabled = True
                End If
            Case 1000 * 1000 * 1000
                If strTime1T = "" Then
                    strTime1T = intTime.ToString
                    lbl1T.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                ElseIf CInt(strTime1T) > intTime Then
                    strTime1T = intTime.ToString
                    lbl1T.Text = intTime / 1000 & " 秒(" & intThread & "スレッド)"
                End If
        End Select

        ' Restores the controls that btnStart_Click disabled.
        btnStart.Text = "実行"
        btnStart.Enabled = True
        cboThread.Enabled = True
        cboMax.Enabled = True

    End Sub


    ''' <summary>
    ''' Opens the ranking page with the shell's default handler.
    ''' </summary>
    Private Sub btnViewWeb_Click(sender As Object, e As EventArgs) Handles btnViewWeb.Click
        System.Diagnostics.Process.Start("http://ranking.example/primeranking.php")
    End Sub

    ''' <summary>
    ''' Two-step submission: the first request fetches a text token, and an MD5 of the rearranged
    ''' token goes back with the stored result. The handler reads strTime100M with CInt, so it
    ''' depends on a 100,000,000 run having been recorded.
    ''' </summary>
    Private Sub btnWeb_Click(sender As Object, e As EventArgs) Handles btnWeb.Click
        Dim wUser As New WebClient
        Dim strUser As String
        strUser = txtUserName.Text
        If strUser = "" Then
            MsgBox("ニックネームを入力してください", MsgBoxStyle.OkOnly)
            txtUserName.Focus()
            Exit Sub
        End If

        ' The nickname is percent-encoded once here, and that encoded form is used in both
        ' requests.
        strUser = System.Uri.EscapeDataString(strUser)

        wUser.Headers.Add("user-agent", "PrimeBench")
        ' The first request returns the token text, which is decoded as Shift_JIS.
        Dim st = wUser.OpenRead("http://ranking.example/primeranking.php?r=T&u=" & strUser)
        Dim enc As Encoding
        enc = Encoding.GetEncoding("Shift_JIS")
        Dim reader As StreamReader
        reader = New StreamReader(st, enc)
        Dim strResult As String
        Dim strData As String
        strData = reader.ReadToEnd()
        reader.Close()
        st.Close()
        ' Moves the last two characters to the front, so "abcdef" becomes "efabcd". Substring
        ' throws if the token has fewer than two characters.
        strResult = strData.Substring(strData.Length - 2) & strData.Substring(0, strData.Length - 2)
        Dim byteData As Byte()
        byteData = Encoding.UTF8.GetBytes(strResult)
        ' Each hash byte is written as two uppercase hex digits and later lowercased, giving a
        ' 32-character lowercase string.
        Dim md5 As New MD5CryptoServiceProvider()
        Dim hashByte As Byte()
        hashByte = md5.ComputeHash(byteData)
        Dim strHash As New StringBuilder()
        Dim i As Integer
        For i = 0 To hashByte.Length - 1
            strHash.AppendFormat("{0:X2}", hashByte(i))
        Next
        Dim strComment As String
        strComment = txtComment.Text
        ' An empty comment is replaced by a single full-width space, so the "c" field is never
        ' sent empty.
        If strComment = "" Then
            strComment = "　"
        End If

        Dim wc As New WebClient
        wc.Headers.Add("user-agent", "PrimeBench")
        ' The raw token goes in "t" and its hash in "a". "s" is the best 100,000,000 time
        ' converted from milliseconds to seconds. The free-text fields are percent-encoded before
        ' they are added.
        Dim nvc As New System.Collections.Specialized.NameValueCollection
        nvc.Add("r", "S")
        nvc.Add("u", strUser)
        nvc.Add("t", strData)
        nvc.Add("a", strHash.ToString.ToLower)
        nvc.Add("s", CInt(strTime100M) / 1000)
        nvc.Add("th", intThread100M)
        nvc.Add("m", System.Uri.EscapeDataString(strMaker))
        nvc.Add("p", System.Uri.EscapeDataString(strSystemProductName))
        nvc.Add("cp", System.Uri.EscapeDataString(strCpu))
        nvc.Add("v", strVersion)
        nvc.Add("c", System.Uri.EscapeDataString(strComment))

        wc.QueryString = nvc

        ' The response is decoded with the same Shift_JIS encoding and read as the rank. A value
        ' of 100 or less counts as ranked, an empty body counts as a failure, and non-numeric text
        ' makes CDbl throw.
        Dim byteResponse = wc.DownloadData("http://ranking.example/primeranking.php")
        Dim str As String
        str = enc.GetString(byteResponse)
        If str <> "" Then
            If CDbl(str) <= 100 Then
                MsgBox(str & " 位にランクインしました！", MsgBoxStyle.OkOnly)
            Else
                MsgBox("残念ながらランク外でした", MsgBoxStyle.OkOnly)
            End If
        Else
            MsgBox("ランキング登録に失敗しました", MsgBoxStyle.OkOnly)
        End If
        ' Submission stays disabled until StartBench records a new best 100,000,000 time.
        btnWeb.Enabled = False
    End Sub

End Class
