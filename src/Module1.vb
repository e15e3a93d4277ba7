''' <summary>
''' Variables shared by the forms: the open parent forms and the selected month's totals and keys.
''' </summary>
Module Module1

    Public frmMainX As frmMain
    Public frmIncomeX As frmIncome
    Public frmExpenditureDetailsX As frmExpenditureDetails
    Public frmExpenditureDetails2X As frmExpenditureDetails2

    Public intIncomeTotal As Integer
    Public intExpenditureTotal As Integer
    Public intBalance As Integer

    ''' <summary>
    ''' The month key "yyyyMM".
    ''' </summary>
    Public strHouseDate As String
    ''' <summary>
    ''' The day "dd".
    ''' </summary>
    Public strHouseDateDay As String
    ''' <summary>
    ''' 1 once a detail line was added, changed or deleted.
    ''' </summary>
    Public intEditingCheck As Integer

    ''' <summary>
    ''' Logs a failure of the forms added later as the others do (a timestamp line with the tag,
    ''' then the message, in logu.txt) and shows the message.
    ''' </summary>
    Public Sub WriteLog(ByVal strTag As String, ByVal ex As Exception)

        Dim TextFile As IO.StreamWriter = IO.File.AppendText(IO.Path.GetFullPath("./logu.txt"))
        TextFile.WriteLine(Date.Now.ToString & strTag)
        TextFile.WriteLine(ex.Message)
        TextFile.Close()

        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "メッセージ")

    End Sub

End Module
