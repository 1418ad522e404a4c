' Reads the database server's date, date-time and year, falling back to the local clock whenever
' the value cannot be read. It also checks a typed year against a range whose upper end comes from
' the server year. The queries use GETDATE and CONVERT, which is SQL Server syntax. funValidaAno
' calls funRetornaAnoServidor and shows each rejection to the user in a message box.
Option Explicit On

Imports LannoLia
Imports VBLibrary

Module modDATAHORA

    Public Function funRetornaDataServidor() As Date

        Dim rst As VBLibrary.DAORecordset
        Dim DataServidor As Date

        funRetornaDataServidor = Today

        'Qualquer erro - deixa data do microcomputador
        Try

            ' CONVERT style 20 yields yyyy-mm-dd hh:mi:ss; cutting it to VARCHAR(10) keeps only
            ' the date part, which arrives in rst.
            If Not supCreateRecordset("select CONVERT(VARCHAR(10),GETDATE(),20) as dtServidor", 640, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rst) Then
                Exit Function
            End If

            ' The value is reformatted to day-month-year text before it is converted back to a
            ' Date.
            DataServidor = VB6Methods.CDate6(VB6Methods.Format6(rst("dtServidor").Value, "DD/MM/YYYY"))

            funRetornaDataServidor = DataServidor

        Catch ex As Exception

            funRetornaDataServidor = VB6Methods.CDate6(VB6Methods.Format6(Today, "DD/MM/YYYY"))

        Finally

            ' Also runs after the early exit above, when rst may still be Nothing.
            If Not rst Is Nothing Then rst.Close()

        End Try

    End Function

    Public Function funRetornaDataHoraServidor() As Date

        Dim rst As VBLibrary.DAORecordset
        Dim txtSql As String

        funRetornaDataHoraServidor = Now

        On Error GoTo trata_erro

        txtSql = ""
        ' Replaces the handler set just above, so from here a failing statement is skipped and the
        ' Now default is kept if the value cannot be read.
        On Error Resume Next

        txtSql = "select GETDATE() as dtServidor"

        If Not supCreateRecordset(txtSql, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rst) Then
            Exit Function
        End If

        funRetornaDataHoraServidor = VB6Methods.CDate6(VB6Methods.Format6(rst("dtServidor").Value, "DD/MM/YYYY HH:MM:SS"))

        rst.Close()

        Exit Function

trata_erro:

        funRetornaDataHoraServidor = VB6Methods.CDate6(VB6Methods.Format6(Now, "DD/MM/YYYY HH:MM:SS"))

    End Function

    Public Function funRetornaAnoServidor() As String

        Dim rst As VBLibrary.DAORecordset
        Dim txtSql As String

        funRetornaAnoServidor = Year(Now)

        On Error GoTo trata_erro

        txtSql = ""
        On Error Resume Next

        ' VARCHAR(4) of style 20 keeps only the four-digit year.
        txtSql = "select CONVERT(VARCHAR(4),GETDATE(),20) as dtServidor"

        If Not supCreateRecordset(txtSql, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rst) Then
            Exit Function
        End If

        funRetornaAnoServidor = rst("dtServidor").Value

        rst.Close()

        Exit Function

trata_erro:

        funRetornaAnoServidor = Year(Now)

    End Function


    ''' <summary>
    ''' Accepts years from 1960 up to and including the server year plus 500. Text that does not
    ''' parse becomes 0 and fails the lower bound. Each rejection shows a message and returns False,
    ''' and so does any exception.
    ''' </summary>
    Public Function funValidaAno(ByVal pAno As String) As Boolean

        Dim sAno As Short
        Dim sAnoServidor As Short

        funValidaAno = False

        Try

            sAno = 0

            Short.TryParse(pAno, sAno)

            If sAno < 1960 Then
                supSMsgBox("Ano deve ser maior que 1960.", vbExclamation)
                Exit Function
            End If

            ' The year text is added to 500 as a number before the Short conversion.
            sAnoServidor = CShort(funRetornaAnoServidor() + 500)

            If sAno > sAnoServidor Then
                supSMsgBox("Ano deve ser menor que " & sAnoServidor.ToString & ".", vbExclamation)
                Exit Function
            End If

            funValidaAno = True

            Exit Function

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(ex, True), vbCritical)

            Exit Function

        End Try

    End Function

End Module
