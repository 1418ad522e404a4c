''' <summary>
''' Holds, for a cutoff entry date, three text values describing the triggering facts for
''' correction, fine and interest, and moves them to and from storage through
''' FundamentoLegalAcrescimoDAL. funGetFundamentoLegal asks the DAL for the record matching a date
''' and, when a row comes back, builds a fresh instance filled from its three columns. funGrava
''' works as an upsert: it queries by the instance's own DataLancamentoAte, inserts when the result
''' is empty and updates otherwise. Both methods return True only when the DAL calls succeed,
''' whether or not a row was found.
''' </summary>
Class FundamentoLegalAcrescimoBLL
    
    ''' <summary>
    ''' The cutoff date is also the key funGrava uses to choose between insert and update; it holds
    ''' Date's default value until set.
    ''' </summary>
    Private glfdtLancamentoAte As Date
    Private glfdsFatoGeradorCorrecao As String = ""
    Private glfdsFatoGeradorMulta As String = ""
    Private glfdsFatoGeradorJuros As String = ""

    Public Property DataLancamentoAte() As Date
        Get
            DataLancamentoAte = glfdtLancamentoAte
        End Get
        Set(ByVal Value As Date)
            glfdtLancamentoAte = Value
        End Set
    End Property

    Public Property FatoGeradorCorrecao() As String
        Get
            FatoGeradorCorrecao = glfdsFatoGeradorCorrecao
        End Get
        Set(ByVal Value As String)
            glfdsFatoGeradorCorrecao = Value
        End Set
    End Property

    Public Property FatoGeradorMulta() As String
        Get
            FatoGeradorMulta = glfdsFatoGeradorMulta
        End Get
        Set(ByVal Value As String)
            glfdsFatoGeradorMulta = Value
        End Set
    End Property

    Public Property FatoGeradorJuros() As String
        Get
            FatoGeradorJuros = glfdsFatoGeradorJuros
        End Get
        Set(ByVal Value As String)
            glfdsFatoGeradorJuros = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigns all four values through the properties in one call, with no storage access.
    ''' </summary>
    Public Sub subCarregaFundamentoLegal(ByVal pardtLancamentoAte As Date, _
                                         ByVal pardsFatoGeradorCorrecao As String, _
                                         ByVal pardsFatoGeradorMulta As String, _
                                         ByVal pardsFatoGeradorJuros As String)
        DataLancamentoAte = pardtLancamentoAte
        FatoGeradorCorrecao = pardsFatoGeradorCorrecao
        FatoGeradorMulta = pardsFatoGeradorMulta
        FatoGeradorJuros = pardsFatoGeradorJuros
    End Sub

    ''' <summary>
    ''' Returns True when the DAL query succeeds, even if no row matched; in that case
    ''' parOutObjFundamentoLegal is left as the caller passed it, so callers must test it for
    ''' Nothing and not rely on the return value alone.
    ''' </summary>
    Public Function funGetFundamentoLegal(ByVal pardtLancamentoAte As Date, _
                                          ByRef parOutObjFundamentoLegal As FundamentoLegalAcrescimoBLL) As Boolean

        funGetFundamentoLegal = False

        Dim objFundamentoLegalDAL As New FundamentoLegalAcrescimoDAL
        Dim objRS As New LannoLia.clsContainer

        If objFundamentoLegalDAL.funGetFundamentoLegal(pardtLancamentoAte, objRS) = True Then

            If objRS.EOF = False Then

                ' A new instance is built for the output instead of filling Me, so the object the
                ' method is called on stays unchanged.
                parOutObjFundamentoLegal = New FundamentoLegalAcrescimoBLL

                ' The stored date is the one requested, since no date column is read from the row.
                parOutObjFundamentoLegal.DataLancamentoAte = pardtLancamentoAte
                parOutObjFundamentoLegal.FatoGeradorCorrecao = objRS.FieldByName("dsFatoGeradorCorrecao").AsString
                parOutObjFundamentoLegal.FatoGeradorMulta = objRS.FieldByName("dsFatoGeradorMulta").AsString
                parOutObjFundamentoLegal.FatoGeradorJuros = objRS.FieldByName("dsFatoGeradorJuros").AsString

            End If

            funGetFundamentoLegal = True

        End If

        objFundamentoLegalDAL = Nothing

        objRS = Nothing

    End Function

    ''' <summary>
    ''' DataLancamentoAte must be set before calling, because it selects the existing record: with
    ''' no row for that date the DAL's funInsere receives Me, and with a row funAtualiza does.
    ''' </summary>
    Public Function funGrava() As Boolean

        funGrava = False

        Dim objFundamentoLegalDAL As New FundamentoLegalAcrescimoDAL
        Dim objRS As New LannoLia.clsContainer

        If objFundamentoLegalDAL.funGetFundamentoLegal(DataLancamentoAte, objRS) = True Then

            If objRS.EOF = True Then

                ' A failed insert or update leaves through Exit Function with the result still
                ' False.
                If objFundamentoLegalDAL.funInsere(Me) = False Then
                    Exit Function
                End If

            Else

                If objFundamentoLegalDAL.funAtualiza(Me) = False Then
                    Exit Function
                End If

            End If

            ' Reached only after both the query and the chosen write succeeded.
            funGrava = True

        End If

        objFundamentoLegalDAL = Nothing

        objRS = Nothing

    End Function

End Class
