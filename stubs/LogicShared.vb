' Stand-in for the suite's Logic.NET.Shared, which is not to be had: it opens the company database
' named by the program's setting CompanyDb, with only the members that FrmSetupHS calls.

Namespace Global.Logic.NET.[Shared]

    Public Module SharedMethods
        Public DbLogicDb As LogicADONET.LogicDataConnection

        Public Class ClsLOGICGlobal
            Public Shared InstallPath As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
            Public Shared PropLogicDBNET As LogicADONET.LogicDataConnection
        End Class

        Public Sub OpenConnections()
            If ClsLOGICGlobal.PropLogicDBNET Is Nothing Then
                ClsLOGICGlobal.PropLogicDBNET = New LogicADONET.LogicDataConnection(Global.UPDATE_HSN_COdes.My.Settings.CompanyDb)
            End If
            DbLogicDb = ClsLOGICGlobal.PropLogicDBNET
        End Sub

        Public Sub DisplayError(ByVal ex As Exception)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Sub
    End Module

End Namespace
