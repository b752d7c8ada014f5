Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            ' The runner's Program enters here, so tests drive this default frmMain instance.
            Me.MainForm = Global.CarMaintenanceAndFuelEfficiency.frmMain
        End Sub

    End Class

End Namespace
