Module Globals

    Function Log(sEntry As String, Color As Color)
        ' Colour is set at the end of the text before appending so the new entry takes it.
        frmMain.txtLog.Select(frmMain.txtLog.TextLength, 0)
        frmMain.txtLog.SelectionColor = Color
        Call frmMain.txtLog.AppendText(vbNewLine & TimeValue(Now) & ": " & sEntry)
        Return True
    End Function

End Module
