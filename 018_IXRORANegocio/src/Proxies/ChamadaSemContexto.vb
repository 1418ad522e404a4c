' The AR proxies' calls, and 018's calls to the SAJ and TJ clients (WebServiceSAJServico, WebServiceTJEServico), made
' without the calling thread's SynchronizationContext. Mono's HttpWebRequest (Mono 6.8), under its WCF client, resumes
' its wait for the answer on the context of the thread that began the request (MyGetResponseAsync awaits without
' ConfigureAwait(False)), and the WCF client begins it on the calling thread when a kept-alive connection is ready at
' once. A screen's thread, blocked in the call, has the Windows Forms context: the answer is never taken up and the call
' waits until its time-out (one CDA of a batch import lost; a petition to the SAJ or the TJ, a consultation of the TJ
' failed). The .NET Framework's client takes the answer on a pool thread; so do these calls.
Namespace DRAVIREL.Integracao.Proxies

    Friend Module ChamadaSemContexto

        Friend Function SemContexto(Of T)(chamada As Func(Of T)) As T
            Dim contexto As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
            Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
            Try
                Return chamada()
            Finally
                Threading.SynchronizationContext.SetSynchronizationContext(contexto)
            End Try
        End Function

        Friend Sub SemContexto(chamada As Action)
            SemContexto(Function()
                            chamada()
                            Return True
                        End Function)
        End Sub

    End Module

End Namespace
