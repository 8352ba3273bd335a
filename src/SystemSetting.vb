Namespace Passwordstate

    Public Module SystemSetting

        Public Sub UpdateGatewayConfigured()
            ' Sets every SystemSettings row and mirrors the value under the session key
            ' GateWayConfigured, the spelling Session_Start uses.
            ExecuteData("UPDATE SystemSettings SET GatewayConfigured = @GatewayConfigured", "@GatewayConfigured", "True")
            HttpContext.Current.Session("GateWayConfigured") = "True"
        End Sub

    End Module

End Namespace
