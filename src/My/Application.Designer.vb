Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.UPDATE_HSN_COdes.FrmSetupHS
        End Sub

    End Class

End Namespace
