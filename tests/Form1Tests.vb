''' <summary>
''' Drives the benchmark form through its controls and checks what it shows, computes and posts.
''' Every test runs inside WithForm, which opens Form1 on an STA thread of its own, collects and
''' closes each message box the form raises, and rethrows any failure on the test thread. After each
''' button click, tests read the form's controls, the collected message texts and the shared prime
''' results in intMasterPrimeCount and intMasterPrime. One test narrows the process's CPU affinity
''' through libc so the form sees a single core, then restores it.
''' </summary>
Public Class Form1Tests

    ' Shows Form1 on a thread of its own, as the program opens it, runs the test on it, and closes
    ' every message box that MsgBox opens, keeping its text (Mono's message box form holds it in
    ' msgbox_text).
    Private Shared Sub WithForm(test As Action(Of PrimeBench86.Form1, List(Of String)))
        Dim failure As Exception = Nothing
        Dim ui As New Thread(
            Sub()
                Dim frm As New PrimeBench86.Form1
                Dim messages As New List(Of String)
                Dim closer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler closer.Tick,
                    Sub()
                        ' The timer ticks on the UI thread even while MsgBox runs its modal loop,
                        ' so any open form other than frm is taken to be a message box.
                        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot frm).ToList()
                            messages.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                            box.Close()
                        Next
                    End Sub
                Try
                    frm.Show()
                    closer.Start()
                    test(frm, messages)
                Catch ex As Exception
                    failure = ex
                Finally
                    closer.Stop()
                    frm.Close()
                End Try
            End Sub)
        ' Windows Forms needs a single-threaded apartment to show forms and message boxes.
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        ' Rethrowing on the calling thread is what makes xUnit see the failure; the original
        ' exception stays as the inner one.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    <Runtime.InteropServices.DllImport("libc")>
    Private Shared Function sched_getaffinity(pid As Integer, size As IntPtr, mask As ULong()) As Integer
    End Function

    <Runtime.InteropServices.DllImport("libc")>
    Private Shared Function sched_setaffinity(pid As Integer, size As IntPtr, mask As ULong()) As Integer
    End Function

    <Fact>
    Public Sub StartShowsTheMachine()
        WithForm(
            Sub(frm, messages)
                Assert.EndsWith("(x86)", frm.Text)
                Assert.Matches("^CPU : \S", frm.lblCpu.Text)
                Assert.DoesNotContain("  ", frm.lblCpu.Text)
                Assert.Equal("CPUコア数 : " & Environment.ProcessorCount, frm.lblCore.Text)
                Assert.Equal("100,000,000", frm.cboMax.Text)
                ' The core count is checked as the preselected thread count only when the list
                ' offers it, which here means 2, 4 or 8.
                If {2, 4, 8}.Contains(Environment.ProcessorCount) Then
                    Assert.Equal(Environment.ProcessorCount.ToString(), frm.cboThread.Text)
                End If
            End Sub)
        ' On one CPU, a core count the list has no case for, one thread is preselected and runs.
        Dim pid = Process.GetCurrentProcess().Id
        Dim cpus(15), oneCpu(15) As ULong
        ' 128 bytes is the 16 ULongs of each mask array, enough bits for 1024 CPUs.
        sched_getaffinity(pid, New IntPtr(128), cpus)
        ' Keeps only the lowest allowed CPU: for a mask of 1100, minus one gives 1011, its
        ' complement keeps 0100, and the And leaves 0100.
        oneCpu(0) = cpus(0) And Not (cpus(0) - 1UL)
        sched_setaffinity(pid, New IntPtr(128), oneCpu)
        Try
            WithForm(
                Sub(frm, messages)
                    Assert.Equal("CPUコア数 : 1", frm.lblCore.Text)
                    frm.cboMax.SelectedItem = "10,000"
                    frm.btnStart.PerformClick()
                    Assert.StartsWith("10000までの計測が終わりました。" & vbCrLf & "スレッド数 : 1" & vbCrLf & "素数の数 : 1229", messages.Last())
                End Sub)
        Finally
            ' Restoring the saved mask in Finally lets later tests run on all CPUs even if this
            ' one fails.
            sched_setaffinity(pid, New IntPtr(128), cpus)
        End Try
    End Sub

    <Fact>
    Public Sub EveryThreadCountFindsThePrimesTo10000()
        WithForm(
            Sub(frm, messages)
                frm.cboMax.SelectedItem = "10,000"
                For Each strThreads As String In frm.cboThread.Items
                    frm.cboThread.SelectedItem = strThreads
                    frm.btnStart.PerformClick()
                    ' There are 1229 primes below 10000, whatever the thread count.
                    Assert.Equal(1229, intMasterPrimeCount)
                    For i = 1 To intMasterPrimeCount - 1
                        ' Strictly ascending values show that the threads' results were merged in
                        ' order with no repeats.
                        Assert.True(intMasterPrime(i - 1) < intMasterPrime(i), strThreads & " threads: " & intMasterPrime(i))
                    Next
                    Assert.StartsWith("10000までの計測が終わりました。" & vbCrLf & "スレッド数 : " & strThreads & vbCrLf & "素数の数 : 1229" & vbCrLf & "計算時間 : ", messages.Last())
                Next
                ' The label keeps only the last run, so it shows the time and thread count of the
                ' final item in the list.
                Assert.Matches("^[0-9.]+ 秒\([0-9]+スレッド\)$", frm.lbl10K.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub PostingShowsTheRank()
        WithForm(
            Sub(frm, messages)
                frm.cboMax.SelectedItem = "100,000,000"
                frm.cboThread.SelectedItem = "4"
                frm.btnStart.PerformClick()
                ' There are 5761455 primes below 100,000,000.
                Assert.Equal(5761455, intMasterPrimeCount)
                Assert.True(frm.btnWeb.Enabled)
                ' The random suffix keeps the nickname unique, since the server keys tokens by
                ' nickname and keeps every entry it has stored.
                Dim strUser = "素数テスト" & Guid.NewGuid().ToString("N").Substring(0, 6)
                frm.txtUserName.Text = strUser
                frm.txtComment.Text = "速い　マシン"
                frm.btnWeb.PerformClick()
                Dim strRank = Regex.Match(messages.Last(), "^([0-9]+) 位にランクインしました！$").Groups(1).Value
                Assert.NotEmpty(strRank)
                Assert.False(frm.btnWeb.Enabled)
                ' The server answers in Shift_JIS and HTML-encodes each cell, so the page is
                ' decoded both ways before matching.
                Dim strPage = WebUtility.HtmlDecode(Encoding.GetEncoding("Shift_JIS").GetString(New WebClient().DownloadData("http://ranking.example/primeranking.php")))
                ' The four skipped cells are the maker, model, CPU and version, which depend on
                ' the machine.
                Assert.Matches("<tr><td>" & strRank & "</td><td>" & strUser & "</td><td>[0-9.]+</td><td>4</td>(<td>[^<]*</td>){4}<td>速い　マシン</td></tr>", strPage)
            End Sub)
    End Sub

    <Fact>
    Public Sub EmptyNicknameSendsNothing()
        WithForm(
            Sub(frm, messages)
                ' No run has happened yet, so the button is enabled by hand to check that a blank
                ' nickname stops the post before anything is sent.
                frm.btnWeb.Enabled = True
                frm.btnWeb.PerformClick()
                Assert.Equal({"ニックネームを入力してください"}, messages)
                Assert.True(frm.btnWeb.Enabled)
                Assert.Same(frm.txtUserName, frm.ActiveControl)
            End Sub)
    End Sub

End Class
