' Points the application at a new integration server by rewriting its own exe configuration. It
' sets ServidorIntegracaoAR, rebases every client endpoint whose binding configuration is
' IntegracaoAR, saves, and refreshes the sections. It returns False on any exception.
Imports System.Configuration
Imports System.ServiceModel.Configuration

Public Module modConfiguracao

    Public Function AtualizaArquivoDeConfiguracao(pServidorAR As String) As Boolean

        Try

            Dim config As System.Configuration.Configuration

            config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

            config.AppSettings.Settings("ServidorIntegracaoAR").Value = pServidorAR

            Dim clientSection As ClientSection = DirectCast(config.SectionGroups("system.serviceModel").Sections("client"), ClientSection)

            For Each ende As ChannelEndpointElement In clientSection.Endpoints
                If (ende.BindingConfiguration.Equals("IntegracaoAR")) Then
                    ende.Address = New Uri(pServidorAR & "/" & ende.Address.AbsolutePath.Replace("/", ""))
                End If
            Next

            config.Save()

            ' Makes later reads in the running process see the saved values.
            ConfigurationManager.RefreshSection("appSettings")
            ConfigurationManager.RefreshSection("system.serviceModel")

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

End Module
