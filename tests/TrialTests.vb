''' <summary>
''' The shareware trial: CheckSize, the expired start, and the activation dialog. No test enters the
''' activation code.
''' </summary>
Public Class TrialTests

    Shared Function Days_Back(ByVal days As Integer) As String
        ' Same yyyy-MM-dd form as the date stored in the trial file.
        Return Date.Today.AddDays(-days).ToString("yyyy-MM-dd")
    End Function

    <Fact>
    Sub CheckSize_counts_30_days_from_the_first_run()
        IO.File.Delete(Trial_File)
        ' With no trial file, today is written as the first run.
        Assert.Equal(30, CheckSize())
        Assert.Equal({Days_Back(0)}, IO.File.ReadAllLines(Trial_File))
        IO.File.WriteAllText(Trial_File, Days_Back(10))
        Assert.Equal(20, CheckSize())
        IO.File.WriteAllText(Trial_File, Days_Back(31))
        ' 31 days back gives 0, not -1.
        Assert.Equal(0, CheckSize())
    End Sub

    <Fact>
    Sub An_expired_start_opens_the_activation_dialog_and_exits()
        Dim m As MRMain = Start_Main(Days_Back(31))
        ' Codes is empty here, so the timer closes the dialog unanswered.
        Assert.Equal({"Shareware period expired!!!!", "MRCC_Frm"}, Seen)
        Assert.True(m.IsDisposed)
        Take_Quit()
    End Sub

    <Fact>
    Sub License_opens_the_activation_dialog_which_refuses_an_empty_and_a_wrong_code()
        Dim m As MRMain = Start_Main(Days_Back(10))
        Codes = New Queue(Of String)({"", "not the code"})
        m.MenuItem4.PerformClick()
        Assert.Equal({"Shareware version, you have 20 days left!!!!", "MRCC_Frm", "Insert the activation code!!!", "Wrong activation code!!!"}, Seen)
        ' Both codes were refused, so the count and the file are unchanged.
        Assert.Equal(20, CheckSize())
        Assert.Equal({Days_Back(10)}, IO.File.ReadAllLines(Trial_File))
    End Sub
End Class
