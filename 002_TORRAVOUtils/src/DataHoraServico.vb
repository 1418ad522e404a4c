' Gets the current date and time from the database server by running SELECT GETDATE() through
' supValorSQL and converting it with CDate.
Imports LannoLia.modSUSQL

Public Class DataHoraServico : Implements IDataHoraServico

#Region "Implements IDataHoraServico"

    Public Function RetornaDataHoraServidor() As Date Implements IDataHoraServico.RetornaDataHoraServidor

        Return CDate(supValorSQL("SELECT GETDATE() AS DataServidor", 512, glbDataBaseODBC, "DataServidor", Date.MinValue))
    End Function

#End Region

End Class
