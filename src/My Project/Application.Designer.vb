Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Sage2GS1Xml.frmMain
        End Sub

    End Class

End Namespace
