Imports LannoLia.modSUSQL

Public Class DataHoraServico : Implements IDataHoraServico

#Region "Implements IDataHoraServico"

    Public Function RetornaDataHoraServidor() As Date Implements IDataHoraServico.RetornaDataHoraServidor

        ' Takes the time from the database server's GETDATE() instead of the workstation clock.
        Dim dtServidor = supValorSQL("SELECT GETDATE() AS DataServidor", 512, glbDataBaseODBC, "DataServidor", Date.MinValue)
        Return CDate(dtServidor)
    End Function

#End Region

End Class
