Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Windows_Analyzer.frmMain
        End Sub

    End Class

End Namespace
